' Presents one row of a selectable SLA tuition list to a bound view, reading and writing each
' field of Debtor_SelectSLATuitionModel through the typed ItemModel wrapper. Each field gets a
' value property plus _Label, _Visible and _ToolTip companions, and some also get _Formatted
' display text or an _IsChecked checkbox. Value setters call ChangePropertyValue and raise
' notifications only when it returns True. They then mark the model, the item and, for attached
' items, the parent collection as modified, and log the prior value with PropertyModified.
' Companion getters ask user customisation hooks first and fall back to localized strings or
' view-mode rules. The constructor links the parent collection before InitialiseViewModel runs,
' and the few members at the end keep their values outside this tracking.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for one row of the selectable SLA tuition list. Every editable property reads and
''' writes through ItemModel. With no ItemModel the getters return Nothing (0, the default Guid
''' or null, by type) and the setters do nothing. In design mode every getter returns a fixed
''' sample value instead.
''' </summary>
Public Class Debtor_SelectSLATuitionViewModel : Inherits ListItemBaseViewModel

#Region "1. Properties"

#Region "Public Properties"


    ''' <summary>
    ''' Typed view of ParentListCollection. It is Nothing when no parent was set, as in design
    ''' mode. DirectCast throws InvalidCastException if the parent is any other collection type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection() As Debtor_SelectSLATuitionViewModelCollection
        Get
            ' Value setters reach this property only when Attached is True, and RootViewModel
            ' tests it for Nothing first. A detached item still holds its parent here; only the
            ' Attached guard stops its edits from flagging the collection.
            Return DirectCast(ParentListCollection, Debtor_SelectSLATuitionViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. The getter throws InvalidCastException if the base
    ''' holds a different model type.
    ''' </summary>
    Public Overloads Property ItemModel() As Debtor_SelectSLATuitionModel
        Get
            ' Every value getter and setter goes through this property, usually twice per call, so
            ' each access repeats the cast. A missing ItemModelBase casts to Nothing, which is the
            ' state the getters and setters test for.
            Return DirectCast(MyBase.ItemModelBase, Debtor_SelectSLATuitionModel)
        End Get
        Set(ByVal value As Debtor_SelectSLATuitionModel)
            ' This setter only swaps the base model and raises nothing itself. Whether bound views
            ' see the new row's values depends on the base ItemModelBase setter or on the caller
            ' raising notifications.
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "AcademicYearNo Property"
    ''' <summary>
    ''' The string "AcademicYearNo" is also the key for the label, tooltip and visibility hooks, the
    ''' notification and PropertyModified, so renaming the field means changing every one of those
    ''' strings together.
    ''' </summary>
    <VSEditor("", "AcademicYearNo")>
    Public Property AcademicYearNo() As Integer
        Get
            ' The designer gets a sample value and never touches ItemModel.
            If Bootstrapper.IsDesignMode Then
                ' The sample 1 is not 0, so in view mode the designer shows the field instead of
                ' hiding it under the zero rule in AcademicYearNo_Visible.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                ' The stored value is returned unchanged, with no range check, so a negative year
                ' reaches the view as stored and also counts as set under the view-mode rule.
                Return ItemModel.AcademicYearNo
            Else
                ' For an Integer, Nothing is 0. A missing model therefore reads the same as a
                ' stored 0, and the view-mode rule below hides both.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            ' Without a model there is nothing to write, so no change is recorded and no
            ' notification is raised.
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue writes the new value, so PropertyModified
            ' receives the prior value.
            Dim OldValue = ItemModel.AcademicYearNo

            ' Change notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
                ' Only the value notification is raised here. AcademicYearNo_Visible, which reads
                ' this value in view mode, gets no notification from this setter.
                RaisePropertyChanged("AcademicYearNo")
            End If

            ' The modified flags below are set on every assignment, even when the value was
            ' the same.
            ItemModel.MarkAsModified()
            ' Only an item attached to its collection marks the collection as modified.
            If Attached Then
                ' A detached item keeps a parent reference, so this guard, not a null test, is
                ' what keeps its edits from flagging the collection.
                ParentCollection.Modified = True
            End If
            ' The item-level flag is set whether or not the item is attached, so a detached item
            ' still reports its own edits through Modified.
            Modified = True
            ' Records the field name together with the value held before this assignment.
            PropertyModified("AcademicYearNo", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Each _Label getter follows this pattern: the user label hook gets the first say, then the
    ''' language table keyed by the bare field name, then the built-in English text.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label() As String
        Get
            ' LabelDsc is handed to UserGetLabelDsc, and the getter returns this variable only
            ' when that call returns True.
            Dim LabelDsc As String = ""
            ' A user-defined label takes precedence over the localized default.
            If UserGetLabelDsc("AcademicYearNo", LabelDsc) Then Return LabelDsc
            ' Falls back to the language string keyed by the field name, with the English text
            ' as its default.
            Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
        End Get
    End Property

    ''' <summary>
    ''' Example: with no user setting and ViewMode En_View, a year of 3 gives True and a year of 0
    ''' gives False. In En_Edit both give True, and a user Show gives True even for 0.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible() As Boolean
        Get
            ' A user visibility setting decides first. The view mode applies only when that
            ' setting is Notspecified.
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read anew on each call, so the result follows the current mode.
                    ' Nothing in this class raises AcademicYearNo_Visible when the mode changes.
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' In read-only view a year of 0 counts as unset and is hidden.
                            ' Every other mode shows the field.
                            If AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Edit, filter-search and design-layout modes, and any mode not listed,
                        ' show the field, so the zero test applies only in plain viewing.
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any visibility value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: if UserDefinedToolTip returns "Year of study", that text is shown. If it returns ""
    ''' or Nothing, the getter uses the language string keyed AcademicYearNo_ToolTip, whose default
    ''' is "Enter Academic Year No".
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AcademicYearNo")

            ' An empty user tooltip falls back to the localized default, the same as a missing
            ' one.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "AcademicYearTerm Property"
    ''' <summary>
    ''' AcademicYearTerm is a nullable Guid, unlike ActivityPlan and DiaryID. So "not set" is a
    ''' value-less nullable, and the _IsChecked and view-mode visibility rules read HasValue.
    ''' </summary>
    <VSEditor("", "AcademicYearTerm")>
    Public Property AcademicYearTerm() As Guid?
        Get
            ' Design-time sample only; the model is not read.
            If Bootstrapper.IsDesignMode Then
                ' The design sample has a value, so in the designer HasValue is True,
                ' AcademicYearTerm_IsChecked reads as checked and the field stays visible in view
                ' mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Both branches together return the model's value when it has one and Nothing
                ' otherwise, so the result matches the model's nullable field.
                If ItemModel.AcademicYearTerm.HasValue Then
                    Return ItemModel.AcademicYearTerm
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            ' OldValue keeps the Guid? type, so an unset prior term is passed to PropertyModified
            ' as a value-less nullable, not as a Guid.
            Dim OldValue = ItemModel.AcademicYearTerm

            ' Also raises AcademicYearTerm_Visible, because in view mode visibility depends on
            ' whether a term is set.
            If ChangePropertyValue(Of Guid?)(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                RaisePropertyChanged("AcademicYearTerm")
                RaisePropertyChanged("AcademicYearTerm_Visible")
            End If

            ' The model is marked only after the notifications, and this step runs whether or not
            ' ChangePropertyValue reported a change.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AcademicYearTerm", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Without a user label or language entry this caption, "Academic Year Term", is the same as
    ''' the default of AcademicYearTermDsc_Label, so both columns can share a heading.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
        End Get
    End Property

    ''' <summary>
    ''' This reads through the AcademicYearTerm getter, so design mode reports True from the sample
    ''' value, and a row with no ItemModel reports False.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked() As Boolean
        Get
            ' Checked means the term currently has a value.
            Return AcademicYearTerm.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' OldValue is a Boolean, so the log entry for the checkbox records the former checked
            ' state, not the former Guid.
            Dim OldValue As Boolean

            ' Read before the assignment below changes the term.
            OldValue = AcademicYearTerm.HasValue

            If value = False Then
                AcademicYearTerm = Nothing
            Else
                AcademicYearTerm = Nothing
            End If
            ' These two notifications are raised on every assignment. The term's own setter raises
            ' notifications only when ChangePropertyValue reports a change.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            ' Records the checkbox change separately. The term's own setter has already
            ' recorded the AcademicYearTerm change.
            PropertyModified("AcademicYearTerm_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in En_View with no user setting, a row whose term has a value shows and a row
    ''' without one is hidden. A user Show displays the field even without a value.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' In read-only view a term with no value is hidden.
                            If Not AcademicYearTerm.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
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
    ''' Same fallback as the other tooltips: a non-empty user tooltip first, then the language
    ''' string keyed AcademicYearTerm_ToolTip with its English default.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AcademicYearTerm")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "AcademicYearTermDsc Property"
    ''' <summary>
    ''' MaxLength:=50 appears only in the VSEditor attribute. The setter below does not check
    ''' length, so longer text reaches the model unchanged through this path.
    ''' </summary>
    <VSEditor("", "AcademicYearTermDsc", MaxLength:=50)>
    Public Property AcademicYearTermDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample is non-empty text, so the designer shows the field in view
                ' mode as well.
                Return "(AcademicYearTermDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearTermDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A null assignment is ignored: the stored text is kept and no modification is
            ' recorded. Clearing the text therefore needs "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' OldValue can be Nothing when the model never held a description, so PropertyModified
            ' may receive a null prior value.
            Dim OldValue = ItemModel.AcademicYearTermDsc

            ' Raises only the value notification; AcademicYearTermDsc_Visible is not refreshed
            ' from here.
            If ChangePropertyValue(Of String)(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
                ' ChangePropertyValue's result decides only this notification. The modified flags
                ' and the PropertyModified entry below follow any non-null assignment.
                RaisePropertyChanged("AcademicYearTermDsc")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AcademicYearTermDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearTermDsc", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View, "Autumn" shows and "" or Nothing hides. A single space does not equal
    ''' "" in VB, so a description of " " still shows.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' In VB, comparing with "" also matches Nothing, so both a null
                            ' and an empty description are hidden in view mode.
                            If AcademicYearTermDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AcademicYearTermDsc")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYearTermDsc_ToolTip", "Enter Academic Year Term")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "ActivityPlan Property"
    ''' <summary>
    ''' ActivityPlan is a non-nullable Guid, so it has no _IsChecked companion, and its visibility
    ''' never depends on what the value is.
    ''' </summary>
    <VSEditor("", "ActivityPlan")>
    Public Property ActivityPlan() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' ActivityPlan is a non-nullable Guid, so a missing model yields the default Guid,
            ' not null.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlan
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            ' With no model the assignment is dropped silently.
            If ItemModel Is Nothing Then Exit Property
            ' Guid is a value type, so OldValue is a copy of the identifier as it stood before
            ' ChangePropertyValue runs.
            Dim OldValue = ItemModel.ActivityPlan

            ' Unlike the nullable Guid setters, this one raises no _Visible notification, and
            ' ActivityPlan_Visible never reads the value.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                RaisePropertyChanged("ActivityPlan")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlan", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' When the user hook supplies no label, the language entry keyed "ActivityPlan" is
            ' used, with "Activity Plan" as the default text.
            If UserGetLabelDsc("ActivityPlan", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible() As Boolean
        Get
            ' Only the user setting can hide this field: Hide returns False, Show returns True,
            ' and Notspecified shows it in every view mode.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no empty-value test here, so ActivityPlan shows in every view
                    ' mode. Only a user Hide removes it.
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlan")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "ActivityPlanDsc Property"
    ''' <summary>
    ''' MaxLength:=100 lives only in the attribute. Nothing in the setter trims or rejects longer
    ''' text.
    ''' </summary>
    <VSEditor("", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample is non-empty, so view mode in the designer shows the field.
                Return "(ActivityPlanDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null is ignored; see AcademicYearTermDsc for the same rule.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' OldValue may be Nothing if the model never held a description, and it is passed to
            ' PropertyModified as it stands.
            Dim OldValue = ItemModel.ActivityPlanDsc

            If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                ' Only the value notification is raised here. ActivityPlanDsc_Visible, which
                ' depends on empty text in view mode, gets no notification from this setter.
                RaisePropertyChanged("ActivityPlanDsc")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlanDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", LabelDsc) Then Return LabelDsc
            ' The default caption "Activity Plan" matches ActivityPlan_Label's default, so the
            ' identifier column and the description column share a caption unless one is
            ' overridden.
            Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_Edit a Nothing description still shows, because only En_View tests for empty
    ''' text. A user Hide hides it in every mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A null or empty plan description is hidden in read-only view.
                            If ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanDsc")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ActivityPlanDsc_ToolTip", "Enter Activity Plan")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "ActivityPlanYear Property"
    ''' <summary>
    ''' ActivityPlanYear is a non-nullable Guid, like ActivityPlan: it has no checkbox, and its
    ''' visibility ignores the value.
    ''' </summary>
    <VSEditor("", "ActivityPlanYear")>
    Public Property ActivityPlanYear() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Non-nullable Guid: a missing model reads as the default Guid.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanYear
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            ' A Guid copy of the prior identifier, kept so that PropertyModified logs what was
            ' replaced.
            Dim OldValue = ItemModel.ActivityPlanYear

            ' No _Visible notification is raised, because ActivityPlanYear_Visible does not depend
            ' on the value.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                RaisePropertyChanged("ActivityPlanYear")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlanYear", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlanYear", LabelDsc) Then Return LabelDsc
            ' Without a user label, the caption comes from the language entry keyed
            ' "ActivityPlanYear", defaulting to "Activity Plan Year".
            Return XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode unless the user setting hides it.
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanYear")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "Cost Property"

    ''' <summary>
    ''' Display text for Cost. A user-defined format wins.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted() As String
        Get
            ' FormattedString receives the user hook's text. It is returned only when the hook
            ' returns True, and otherwise the currency fallback below is used.
            Dim FormattedString As String = ""

            ' The currency fallback passes no format provider, so it follows the thread's
            ' CurrentCulture. The date fields pass CurrentUICulture, and the two cultures can
            ' differ on one machine.
            If UserGetFormattedValue("Cost", FormattedString) Then Return FormattedString
            ' Otherwise the currency format of the current culture is used. For example,
            ' 1234.5 shows as "$1,234.50" under en-US.
            Return String.Format("{0:c}", Cost)
        End Get
    End Property

    ''' <summary>
    ''' Decimal keeps amounts exact, so 0.1D + 0.2D equals 0.3D exactly, and the Cost = 0 test in
    ''' view mode is an exact comparison.
    ''' </summary>
    <VSEditor("", "Cost")>
    Public Property Cost() As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample 1D formats as one currency unit and is not zero, so the
                ' designer shows Cost in view mode too.
                Return 1D
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                ' For Decimal, Nothing becomes 0D, so a missing model reads as zero cost and is
                ' hidden in view mode like a stored 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Decimal)
            If ItemModel Is Nothing Then Exit Property
            ' A Decimal copy of the old amount, taken before ChangePropertyValue runs, for the
            ' PropertyModified log.
            Dim OldValue = ItemModel.Cost

            ' Also raises Cost_Formatted, so the displayed text follows the value.
            If ChangePropertyValue(Of System.Decimal)(ItemModel.Cost, value, "Cost") Then
                RaisePropertyChanged("Cost")
                RaisePropertyChanged("Cost_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The log keeps the raw Decimal, not the formatted text, so a change from 10D to 12.5D
            ' is recorded as 10D.
            PropertyModified("Cost", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Cost_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Cost", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property

    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            ' Example: in En_View a cost of -5 shows as a negative currency amount, because only
            ' an exact 0 is hidden.
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' In read-only view a cost of exactly 0 is hidden.
                            If Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Cost")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "DiaryID Property"
    ''' <summary>
    ''' DiaryID is a non-nullable Guid, so a missing model yields the default Guid, and there is no
    ''' checkbox to mark it unset.
    ''' </summary>
    <VSEditor("", "DiaryID")>
    Public Property DiaryID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Non-nullable Guid: a missing model reads as the default Guid.
            If ItemModel IsNot Nothing Then
                Return ItemModel.DiaryID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            ' The prior identifier is copied here, before ChangePropertyValue can replace it.
            Dim OldValue = ItemModel.DiaryID

            ' Only the DiaryID notification depends on the result. DiaryID_Visible ignores the
            ' value, so it needs no refresh.
            If ChangePropertyValue(Of System.Guid)(ItemModel.DiaryID, value, "DiaryID") Then
                RaisePropertyChanged("DiaryID")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DiaryID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DiaryID", LabelDsc) Then Return LabelDsc
            ' Without a user label, the caption comes from the language entry keyed "DiaryID",
            ' defaulting to "Diary ID".
            Return XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' DiaryID has no empty-value test, so it shows in every view mode unless
                    ' the user hides it.
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiaryID")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "Duration Property"
    ''' <summary>
    ''' Duration is a plain Integer with no range check in this class. Its only special value here
    ''' is 0, which counts as unset in view mode.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample 1 keeps Duration visible in the designer in every view mode.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            Else
                ' Nothing converts to 0 for this Integer.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Duration

            ' Only the value notification is raised. Duration_Visible depends on Duration being 0
            ' but gets no notification from this setter.
            If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then
                RaisePropertyChanged("Duration")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Duration", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Duration_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Duration", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View a duration of 0 hides and -1 shows, because the test compares with 0
    ''' only.
    ''' </summary>
    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A duration of 0 is hidden in read-only view.
                            If Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Duration")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "FromDate Property"

    ''' <summary>
    ''' Display text for FromDate. A user-defined format wins.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            ' FormattedString starts as "" and is returned as "" when the hook returns False and
            ' FromDate has no value.
            Dim FormattedString As String = ""

            ' The user format hook runs before the HasValue test, so it can supply text even when
            ' no date is set.
            If UserGetFormattedValue("FromDate", FormattedString) Then Return FormattedString
            ' Day-month-year with month names taken from the current UI culture. For example,
            ' 1 January 2000 shows as "01-Jan-00" in an English culture.
            If FromDate.HasValue Then
                ' With a value, the nullable is boxed as its inner Date, so the dd-MMM-yy pattern
                ' applies to the date. The time of day is dropped, and a two-digit year shows 1999
                ' and 2099 alike as "99".
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            ' With no date and no user format the result is "", not Nothing.
            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' A nullable date keeps "no date" apart from any real date. The checkbox, the formatted text
    ''' and the view-mode rule all read HasValue.
    ''' </summary>
    <VSEditor("", "FromDate")>
    Public Property FromDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample has a value, so the designer shows FromDate checked, formatted
                ' and visible.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.FromDate.HasValue Then
                    Return ItemModel.FromDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If ItemModel Is Nothing Then Exit Property
            ' OldValue keeps the nullable type, so clearing a date logs the previous date, and
            ' setting one on an empty row logs a value-less prior.
            Dim OldValue = ItemModel.FromDate

            ' The formatted text and the view-mode visibility both derive from the date, so
            ' all three notifications are raised together.
            If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.FromDate, value, "FromDate") Then
                RaisePropertyChanged("FromDate")
                RaisePropertyChanged("FromDate_Formatted")
                RaisePropertyChanged("FromDate_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("FromDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("FromDate", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether FromDate has a value.
    ''' </summary>
    Public Property FromDate_IsChecked() As Boolean
        Get
            ' This reads through the FromDate getter, so design mode reports True from the sample
            ' value, and a row with no ItemModel reports False.
            Return FromDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean

            ' Read before FromDate is assigned below, so the logged old state is the checkbox as
            ' it was.
            OldValue = FromDate.HasValue

            ' Checking fills in today's date at midnight local time, and unchecking clears it.
            ' Both go through FromDate's setter, so the model change is tracked there as well.
            If value = True Then
                ' Example: checking at 15:30 sets FromDate to today at 00:00. Checking a row that
                ' already has a date replaces that date with today.
                FromDate = Date.Now.Date
            Else
                ' Nothing here becomes a Nullable(Of Date) without a value, so HasValue is False
                ' and the checkbox reads unchecked.
                FromDate = Nothing
            End If
            ' Raised on every assignment, even when FromDate did not change, for example when
            ' unchecking a row that had no date.
            RaisePropertyChanged("FromDate_IsChecked")
            RaisePropertyChanged("FromDate_Visible")
            ' Records the checkbox state on top of the FromDate change already recorded by its
            ' setter.
            PropertyModified("FromDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in En_View a row with a FromDate shows and one without a date hides. In En_Edit
    ''' both show so the user can fill the date in.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' In read-only view a missing date is hidden.
                            If Not FromDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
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
    ''' A non-empty user tooltip wins. Otherwise the language entry keyed FromDate_ToolTip supplies
    ''' "Enter From Date" by default.
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FromDate")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "NoOfSessions Property"
    ''' <summary>
    ''' NoOfSessions is a plain Integer. Zero counts as unset for view-mode visibility, and nothing
    ''' here checks it against SessionNo.
    ''' </summary>
    <VSEditor("", "NoOfSessions")>
    Public Property NoOfSessions() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample 1 keeps the field visible in the designer under the zero rule.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoOfSessions
            Else
                ' Nothing converts to 0 for this Integer, so a missing model reads as zero
                ' sessions.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.NoOfSessions

            ' The result controls only the NoOfSessions notification. NoOfSessions_Visible, which
            ' tests for 0, gets no notification from this setter.
            If ChangePropertyValue(Of Integer)(ItemModel.NoOfSessions, value, "NoOfSessions") Then
                RaisePropertyChanged("NoOfSessions")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("NoOfSessions", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property NoOfSessions_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("NoOfSessions", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View, 12 sessions show and 0 hides. In En_FilterSearch, 0 still shows, so it
    ''' can be used as a search field.
    ''' </summary>
    Public ReadOnly Property NoOfSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' Zero sessions are hidden in read-only view.
                            If NoOfSessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoOfSessions_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("NoOfSessions")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("NoOfSessions_ToolTip", "Enter No Of Sessions")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "SchoolID Property"
    ''' <summary>
    ''' SchoolID is a nullable Guid, so a row can have no school. The checkbox and view-mode
    ''' visibility read HasValue.
    ''' </summary>
    <VSEditor("", "SchoolID")>
    Public Property SchoolID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' The two branches together pass on the model's nullable value, returning Nothing
                ' when it has none.
                If ItemModel.SchoolID.HasValue Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            ' OldValue is a Guid?, so a row that had no school logs a value-less prior value.
            Dim OldValue = ItemModel.SchoolID

            ' Also raises SchoolID_Visible, because view-mode visibility depends on HasValue.
            If ChangePropertyValue(Of Guid?)(ItemModel.SchoolID, value, "SchoolID") Then
                RaisePropertyChanged("SchoolID")
                RaisePropertyChanged("SchoolID_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("SchoolID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SchoolID", LabelDsc) Then Return LabelDsc
            ' Without a user label, the caption comes from the language entry keyed "SchoolID",
            ' defaulting to "School ID".
            Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
        End Get
    End Property

    ''' <summary>
    ''' This reads through the SchoolID getter, so the designer's sample makes it True, and a row
    ''' without ItemModel makes it False.
    ''' </summary>
    Public Property SchoolID_IsChecked() As Boolean
        Get
            ' Checked means a school is set.
            Return SchoolID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' OldValue is a Boolean, so the checkbox log entry records the prior checked state,
            ' not the prior Guid.
            Dim OldValue As Boolean

            ' Read before the assignment below changes SchoolID.
            OldValue = SchoolID.HasValue

            If value = False Then
                SchoolID = Nothing
            Else
                SchoolID = Nothing
            End If
            ' These notifications are raised on every assignment, regardless of whether SchoolID's
            ' own setter reported a change.
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            ' Records the checkbox change separately from the SchoolID change recorded by its
            ' own setter.
            PropertyModified("SchoolID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in En_View a row with a school shows and a row without one hides. A user Show
    ''' displays the field regardless.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A school with no value is hidden in read-only view.
                            If Not SchoolID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SchoolID")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "SessionNo Property"
    ''' <summary>
    ''' SessionNo is a plain Integer in which 0 counts as unset. Nothing here ties it to
    ''' NoOfSessions.
    ''' </summary>
    <VSEditor("", "SessionNo")>
    Public Property SessionNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SessionNo
            Else
                ' Nothing converts to 0 for this Integer.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.SessionNo

            ' Only the value notification depends on the result. SessionNo_Visible, which tests
            ' for 0, gets no notification from this setter.
            If ChangePropertyValue(Of Integer)(ItemModel.SessionNo, value, "SessionNo") Then
                RaisePropertyChanged("SessionNo")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("SessionNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SessionNo", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("SessionNo", "Session No")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View session 4 shows and session 0 hides. In design-layout mode both show.
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' Session 0 is treated as unset and hidden in read-only view.
                            If SessionNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SessionNo")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "SLARequestChange Property"
    ''' <summary>
    ''' SLARequestChange is a nullable Guid, so a row with no request change has no value, and the
    ''' checkbox and view-mode visibility read HasValue.
    ''' </summary>
    <VSEditor("", "SLARequestChange")>
    Public Property SLARequestChange() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' The two branches together return the model's nullable value as it stands.
                If ItemModel.SLARequestChange.HasValue Then
                    Return ItemModel.SLARequestChange
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            ' OldValue keeps the Guid? type, so a row that had no request change logs a value-less
            ' prior value.
            Dim OldValue = ItemModel.SLARequestChange

            ' Also raises SLARequestChange_Visible, because view-mode visibility depends on
            ' HasValue.
            If ChangePropertyValue(Of Guid?)(ItemModel.SLARequestChange, value, "SLARequestChange") Then
                RaisePropertyChanged("SLARequestChange")
                RaisePropertyChanged("SLARequestChange_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("SLARequestChange", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SLARequestChange_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SLARequestChange", LabelDsc) Then Return LabelDsc
            ' Without a user label, the caption comes from the language entry keyed
            ' "SLARequestChange", whose default is "SLARequest Change".
            Return XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
        End Get
    End Property

    ''' <summary>
    ''' This reads through the SLARequestChange getter, so the designer's sample reports True, and a
    ''' missing model reports False.
    ''' </summary>
    Public Property SLARequestChange_IsChecked() As Boolean
        Get
            ' Checked means a request change is set.
            Return SLARequestChange.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' OldValue is a Boolean, so the checkbox log keeps the prior checked state separate
            ' from the Guid change.
            Dim OldValue As Boolean

            ' Read before the assignment below changes the value.
            OldValue = SLARequestChange.HasValue

            If value = False Then
                SLARequestChange = Nothing
            Else
                SLARequestChange = Nothing
            End If
            ' Raised on every assignment, independent of whether the value setter reported a
            ' change.
            RaisePropertyChanged("SLARequestChange_IsChecked")
            RaisePropertyChanged("SLARequestChange_Visible")
            ' Records the checkbox change separately from the SLARequestChange change recorded
            ' by its own setter.
            PropertyModified("SLARequestChange_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in En_View a row with a request change shows and one without hides. A user Hide
    ''' hides it in every mode.
    ''' </summary>
    Public ReadOnly Property SLARequestChange_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLARequestChange")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' No value means hidden in read-only view.
                            If Not SLARequestChange.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SLARequestChange_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SLARequestChange")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("SLARequestChange_ToolTip", "Enter SLARequest Change")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "StartDateTime Property"

    ''' <summary>
    ''' Display text for StartDateTime. Only the date part is shown, so the time of day never
    ''' appears here.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            ' FormattedString is returned as "" when there is no user format and StartDateTime has
            ' no value.
            Dim FormattedString As String = ""

            ' The user hook runs first, so it can show text for a missing start or include the
            ' time that the fallback drops.
            If UserGetFormattedValue("StartDateTime", FormattedString) Then Return FormattedString
            If StartDateTime.HasValue Then
                ' The format is applied to the stored value as is, with no UTC-to-local shift;
                ' AdjustedStartTime is the shifted form.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            ' With no value and no user format the result is "".
            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' StartDateTime is a nullable Date. Its formatted text shows only the date part, while
    ''' AdjustedStartTime reads the full value, time included.
    ''' </summary>
    <VSEditor("", "StartDateTime")>
    Public Property StartDateTime() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample has a value, so the designer shows the field checked,
                ' formatted and visible. AdjustedStartTime can also read it without throwing.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.StartDateTime.HasValue Then
                    Return ItemModel.StartDateTime
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If ItemModel Is Nothing Then Exit Property
            ' OldValue keeps the full nullable date and time, so the log records the prior time of
            ' day even though the formatted text omits it.
            Dim OldValue = ItemModel.StartDateTime

            ' The formatted text and visibility derive from this value, so they are refreshed
            ' together.
            If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.StartDateTime, value, "StartDateTime") Then
                RaisePropertyChanged("StartDateTime")
                RaisePropertyChanged("StartDateTime_Formatted")
                RaisePropertyChanged("StartDateTime_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("StartDateTime", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("StartDateTime", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
        End Get
    End Property

    Public Property StartDateTime_IsChecked() As Boolean
        Get
            ' This reads through the StartDateTime getter: the design sample gives True, and a
            ' missing model gives False.
            Return StartDateTime.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean

            ' Captured before the assignment below, so the logged old state is the checkbox as it
            ' was.
            OldValue = StartDateTime.HasValue

            ' Checking sets today's date at 00:00, so any earlier time of day is lost.
            ' Unchecking clears the value.
            If value = True Then
                ' Example: a stored start of 09:30 yesterday, checked again, becomes today 00:00
                ' local. AdjustedStartTime then treats that midnight as UTC and shifts it.
                StartDateTime = Date.Now.Date
            Else
                StartDateTime = Nothing
            End If
            ' Raised on every assignment, even when StartDateTime stayed the same.
            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")
            ' Records the checkbox state on top of the StartDateTime change already recorded
            ' by its setter.
            PropertyModified("StartDateTime_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in En_View a row with a start shows and one without hides. In every other mode both
    ''' show unless the user setting hides them.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A missing start is hidden in read-only view.
                            If Not StartDateTime.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StartDateTime")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "Subject Property"
    ''' <summary>
    ''' MaxLength:=1 is carried only by the attribute. The setter does not enforce it, so longer
    ''' text reaches the model through this path.
    ''' </summary>
    <VSEditor("", "Subject", MaxLength:=1)>
    Public Property Subject() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample is longer than one character and is not empty, so the designer
                ' shows Subject in view mode.
                Return "(Subject Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null is ignored. Only a non-null string changes Subject or records a
            ' modification.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' OldValue can be Nothing if the model never held a subject, and it is logged as it
            ' stands.
            Dim OldValue = ItemModel.Subject

            ' Only the value notification depends on the result. Subject_Visible, which tests for
            ' empty text, gets no notification from this setter.
            If ChangePropertyValue(Of String)(ItemModel.Subject, value, "Subject") Then
                RaisePropertyChanged("Subject")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Subject", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Subject", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View, "M" shows while "" or Nothing hides. In En_Edit an empty subject still
    ''' shows so it can be entered.
    ''' </summary>
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A null or empty subject is hidden in read-only view.
                            If Subject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Subject")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "TeacherNames Property"
    ''' <summary>
    ''' MaxLength:=10000 is only attribute metadata. No length check runs in the setter.
    ''' </summary>
    <VSEditor("", "TeacherNames", MaxLength:=10000)>
    Public Property TeacherNames() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample is non-empty, so the designer shows the names in view mode.
                Return "(TeacherNames Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherNames
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null is ignored. Use "" to clear the teacher names.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' OldValue may be Nothing when the model had no names, and it goes to PropertyModified
            ' as it stands.
            Dim OldValue = ItemModel.TeacherNames

            ' Also raises TeacherNames_Visible, because view-mode visibility depends on the
            ' text being empty.
            If ChangePropertyValue(Of String)(ItemModel.TeacherNames, value, "TeacherNames") Then
                RaisePropertyChanged("TeacherNames")
                RaisePropertyChanged("TeacherNames_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The field is logged under "TeacherNames" with the text held before this assignment.
            PropertyModified("TeacherNames", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherNames_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TeacherNames", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("TeacherNames", "Teacher Names")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View, "A. Teacher" shows and "" hides. This setter raises
    ''' TeacherNames_Visible, so switching between the two refreshes bound views.
    ''' </summary>
    Public ReadOnly Property TeacherNames_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherNames")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A null or empty list of names is hidden in read-only view.
                            If TeacherNames = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherNames_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TeacherNames")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("TeacherNames_ToolTip", "Enter Teacher Names")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "TermNo Property"
    ''' <summary>
    ''' TermNo is a plain Integer in which 0 counts as unset. Nothing here relates it to
    ''' AcademicYearTerm.
    ''' </summary>
    <VSEditor("", "TermNo")>
    Public Property TermNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample 1 keeps the field visible in the designer under the zero rule.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TermNo
            Else
                ' Nothing converts to 0 for this Integer.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.TermNo

            ' Only the value notification is raised. TermNo_Visible, which tests for 0, gets no
            ' notification from this setter.
            If ChangePropertyValue(Of Integer)(ItemModel.TermNo, value, "TermNo") Then
                RaisePropertyChanged("TermNo")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TermNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TermNo_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermNo", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("TermNo", "Term No")
        End Get
    End Property

    ''' <summary>
    ''' Example: in En_View term 2 shows and term 0 hides. With a user Show, term 0 shows as well.
    ''' </summary>
    Public ReadOnly Property TermNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' Term 0 is treated as unset and hidden in read-only view.
                            If TermNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermNo_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TermNo")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("TermNo_ToolTip", "Enter Term No")
            Return ToolTip
        End Get
    End Property
#End Region
#Region "ToDate Property"

    ''' <summary>
    ''' Display text for ToDate, in the same day-month-year form as FromDate, e.g. "01-Jan-00".
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted() As String
        Get
            ' FormattedString is returned as "" when neither the hook nor a date supplies text.
            Dim FormattedString As String = ""

            ' The user hook runs before the HasValue test, so it can supply text for a missing end
            ' date.
            If UserGetFormattedValue("ToDate", FormattedString) Then Return FormattedString
            If ToDate.HasValue Then
                ' The boxed inner Date is formatted with the UI culture's month names, and the
                ' time of day is dropped.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            ' With no date and no user format the result is "".
            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' ToDate is a nullable Date. Nothing here checks that it falls on or after FromDate.
    ''' </summary>
    <VSEditor("", "ToDate")>
    Public Property ToDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample has a value, so the designer shows ToDate checked, formatted
                ' and visible.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.ToDate.HasValue Then
                    Return ItemModel.ToDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If ItemModel Is Nothing Then Exit Property
            ' OldValue keeps the nullable type, so clearing the date logs the previous date.
            Dim OldValue = ItemModel.ToDate

            ' Formatted text and visibility derive from the date, so they are refreshed with
            ' it.
            If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.ToDate, value, "ToDate") Then
                RaisePropertyChanged("ToDate")
                RaisePropertyChanged("ToDate_Formatted")
                RaisePropertyChanged("ToDate_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ToDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ToDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ToDate", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
        End Get
    End Property

    ''' <summary>
    ''' This reads through the ToDate getter: the design sample gives True, and a missing model
    ''' gives False.
    ''' </summary>
    Public Property ToDate_IsChecked() As Boolean
        Get
            Return ToDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean

            ' Captured before the assignment below, so the logged checkbox state is the prior one.
            OldValue = ToDate.HasValue

            ' Checking sets today's date at midnight local time, and unchecking clears it. The
            ' change is tracked through ToDate's setter.
            If value = True Then
                ' Example: checking on a row whose ToDate was last month replaces it with today at
                ' 00:00.
                ToDate = Date.Now.Date
            Else
                ToDate = Nothing
            End If
            ' Raised on every assignment, even if ToDate did not change.
            RaisePropertyChanged("ToDate_IsChecked")
            RaisePropertyChanged("ToDate_Visible")
            ' Records the checkbox state on top of the ToDate change recorded by its setter.
            PropertyModified("ToDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in En_View a row with an end date shows and one without hides. In the other modes
    ''' both show.
    ''' </summary>
    Public ReadOnly Property ToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModesEnum.En_View
                            ' A missing end date is hidden in read-only view.
                            If Not ToDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModesEnum.En_Edit
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_FilterSearch
                            Return True
                        Case TortenixCoreEnums.ViewModesEnum.En_DesignLayout
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ToDate")

            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            Return ToolTip
        End Get
    End Property
#End Region
#End Region

#Region "Overriden Properties"

    ''' <summary>
    ''' Nothing when the item has no parent collection. Otherwise this defers to the
    ''' collection's root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Testing first means an item with no parent returns Nothing instead of raising
            ' NullReferenceException.
            If Me.ParentCollection Is Nothing Then Return Nothing
            ' The item holds no root reference of its own, so every attached or detached item with
            ' the same parent reports the same root.
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Outside design mode this links the item to its parent. When Attach is True the item also
    ''' appends itself to the parent's VmList before InitialiseViewModel runs. A detached item
    ''' keeps the parent reference but is not in VmList and never flags the collection as
    ''' modified.
    ''' </summary>
    Public Sub New(ParentCollection As Debtor_SelectSLATuitionViewModelCollection,
            Attach As Boolean)
        ' In design mode no parent is linked, so ParentCollection and RootViewModel stay
        ' Nothing.
        If Bootstrapper.IsDesignMode = False Then
            ' Stored in the base slot that ParentCollection casts back. It comes first so that
            ' ParentCollection already works on the next lines.
            Me.ParentListCollection = ParentCollection
            ' Attached is set only here in this class, and it decides whether value setters flag
            ' the parent collection.
            Me.Attached = Attach
            ' The typed ParentCollection refers to the collection just stored, so the item joins
            ' VmList before InitialiseViewModel runs. With Attach True and a Nothing parent, this
            ' line throws NullReferenceException.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set before InitialiseViewModel, so the type description is already in place during
        ' initialisation.
        ItemTypeDsc = "Debtor_SelectSLATuitions"
        ' Runs last, so initialisation sees the parent link, the attachment and ItemTypeDsc
        ' already in place.
        InitialiseViewModel()
    End Sub


#Region "Public Properties"
    ''' <summary>
    ''' StartDateTime read as UTC and shown in local time. For example, a stored 08:00 reads as
    ''' 10:00 on a machine at UTC+2.
    ''' </summary>
    Public ReadOnly Property AdjustedStartTime() As Date
        Get
            ' SpecifyKind forces Utc whatever kind the stored value carries. Without it, a
            ' Local-kind value would come back from ToLocalTime unchanged. Reading .Value
            ' throws InvalidOperationException when StartDateTime has no value.
            Return Date.SpecifyKind(StartDateTime.Value, DateTimeKind.Utc).ToLocalTime
        End Get
    End Property
    ''' <summary>
    ''' Plain auto-property outside ItemModel: assignments raise no change notification and
    ''' record no modification.
    ''' </summary>
    Public Property FinancialYearNo() As Integer

#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Backing fields held only on this view model; nothing here copies them to or from
    ''' ItemModel.
    ''' </summary>
    Dim _StartDate As Date
    ''' <summary>
    ''' Date is a value type, so both fields hold Date.MinValue until their properties are assigned.
    ''' </summary>
    Dim _EndDate As Date
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Assignments raise no PropertyChanged and do not mark the item or its collection as
    ''' modified.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            ' Returns Date.MinValue if StartDate was never assigned. There is no separate unset
            ' state.
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            ' The new date is stored directly. Nothing here compares it with EndDate or with
            ' StartDateTime.
            _StartDate = value
        End Set
    End Property

    ''' <summary>
    ''' Same as StartDate: a plain stored value with no notification or change tracking.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            ' Returns Date.MinValue until EndDate is first assigned.
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            ' Stored as given. StartDate and EndDate are independent, and nothing here orders or
            ' validates them against each other.
            _EndDate = value
        End Set
    End Property
#End Region

End Class
