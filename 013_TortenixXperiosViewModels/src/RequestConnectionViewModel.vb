' Turns a RequestConnectionModel into bindable properties, one group per column, kept in the base
' class's ItemModelBase. Each value property reads from a fixed chain: a constant in design mode,
' then the bound model, then LKRequestConnectionViewModel by column name, and otherwise Nothing.
' Each setter passes the new value to ChangePropertyValue, raises change notifications, sets the
' modified flags on the model, on this view model and on an attached parent collection, and
' reports the old value to PropertyModified. The companion _Label, _ToolTip and _Visible
' properties ask the user-customisation hooks first, then fall back to XperiosLanguage strings or
' view-mode rules. Nullable columns add an _IsChecked toggle, and DOB adds a culture-formatted
' text form.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Ocsdb

Partial Public Class RequestConnectionViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Lookup Table View Models "

    ''' <summary>
    ''' Lists of lookup view models, one list for each lookup type that the request-connection
    ''' columns refer to.
    ''' </summary>
    Private m_EthnicGroupLK As List(Of LKEthnicGroupViewModel)
    Private m_GenderLK As List(Of LKGenderViewModel)
    Private m_RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_ResourceTypeLK As List(Of LKResourceTypeViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)

#End Region

#Region " Foreign Key Properties "

    ''' <summary>
    ''' One lookup view-model field for each foreign-key column, named column_LookupType. The key
    ''' setters below raise change notifications under these same names, for example
    ''' ActivityPlan_ActivityPlanLK, so a binding on the selected lookup entry refreshes when the
    ''' key changes.
    ''' </summary>
    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_EthnicGroup_EthnicGroupLK As LKEthnicGroupViewModel
    Private m_Gender_GenderLK As LKGenderViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
    Private m_HireRemission_RemissionLK As LKRemissionViewModel
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Private m_ResourceType_ResourceTypeLK As LKResourceTypeViewModel
    Private m_SchoolID_SchoolLK As LKSchoolViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel

#End Region

#Region "Parent ViewModel"

    ''' <summary>
    ''' Typed view of the base ItemModelBase; Overloads hides any base member with the same name.
    ''' DirectCast passes Nothing through but throws InvalidCastException if the base holds a model
    ''' of another type, so the base value must be a RequestConnectionModel.
    ''' </summary>
    Public Overloads Property ItemModel As RequestConnectionModel
        Get
            Return DirectCast(MyBase.ItemModelBase, RequestConnectionModel)
        End Get
        Set(value As RequestConnectionModel)
            ' Every value property reads and writes through this model, so replacing it switches
            ' all of them to another record at once.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Typed view of ParentListCollection. The setters read it only while Attached is True, so a
    ''' detached item never dereferences it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As RequestConnectionViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, RequestConnectionViewModelCollection)
        End Get
    End Property

#End Region

#Region "Properties"

#Region "ActivityPlan"

    ''' <summary>
    ''' A nullable key column. Assigning Nothing is accepted and clears the key, unlike the string
    ''' columns, whose setters reject Nothing.
    ''' </summary>
    <VSEditor("tblRequestConnection", "ActivityPlan")> _
     Public Property ActivityPlan As Guid?
        Get
            ' Design mode returns a constant and reads neither ItemModel nor the lookup view
            ' model, so the getter works with nothing bound.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' On a Nullable, IsNot Nothing and HasValue test the same thing, so an empty key
                ' yields Nothing either way.
                If ItemModel.ActivityPlan IsNot Nothing AndAlso ItemModel.ActivityPlan.HasValue Then
                    Return ItemModel.ActivityPlan
                Else
                    Return Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                ' With no ItemModel bound, the value comes from the lookup view model by column
                ' name. The setter cannot change it in that state, because the setter returns
                ' early without a model.
                Return Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("ActivityPlan")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Without a model there is nowhere to write, so the assignment is dropped silently and
            ' no modified flag or PropertyModified call happens.
            If Me.ItemModel Is Nothing Then Return

            ' Captured before ChangePropertyValue runs, so PropertyModified below receives the old
            ' value rather than the new one.
            Dim currentValue As Guid? = Me.ItemModel.ActivityPlan

            ' The setter never assigns to the model directly, so storing the value rests on this
            ' call. The value, visibility and lookup-selection notifications are raised only when
            ' it returns True.
            If Me.ChangePropertyValue(Me.ItemModel.ActivityPlan, value, "ActivityPlan") Then
                Me.RaisePropertyChanged("ActivityPlan")
                Me.RaisePropertyChanged("ActivityPlan_Visible")
                Me.RaisePropertyChanged("ActivityPlan_ActivityPlanLK")

            End If
            ' This step and the ones below run whether or not the value changed. Assigning the
            ' current value again still flags the model, this view model and an attached parent as
            ' modified, and it still calls PropertyModified.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to it, so a
            ' detached item changes only its own state.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("ActivityPlan", currentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, Lbl as passed to it is returned. Otherwise the
    ''' XperiosLanguage string keyed by the column name is used, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("ActivityPlan", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If

            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' The checked state is not stored; it is True exactly when ActivityPlan has a value.
    ''' Unchecking clears the key through the ActivityPlan setter. Checking leaves the key
    ''' untouched, so the getter keeps returning False until a key is assigned.
    ''' </summary>
    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return Me.ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            ' Read before any change, so PropertyModified gets the earlier state. For example,
            ' unchecking a set key passes True.
            Dim previousValue As Boolean = Me.ActivityPlan.HasValue
            If value = False Then
                ' This goes through the full ActivityPlan setter, so it is ignored when no
                ' ItemModel is bound, and in that case the getter still reports the old state.
                Me.ActivityPlan = Nothing
            End If
            Me.RaisePropertyChanged("ActivityPlan_IsChecked")
            'showVisibility
            Me.RaisePropertyChanged("ActivityPlan_Visible")

            Me.PropertyModified("ActivityPlan_IsChecked", previousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. With Notspecified, Edit mode
    ''' shows the field only when a key is set, and every other view mode shows it; any other enum
    ''' value hides it. For example, Edit mode with no override and ActivityPlan Nothing gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.ActivityPlan Is Nothing Then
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
    ''' A user-defined tooltip wins. An empty result falls back to the language string keyed
    ''' ActivityPlan_ToolTip; in VB, = "" is also True for Nothing, so a missing tooltip falls back
    ''' as well.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ActivityPlan")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If

            Return ToolTip
        End Get
    End Property

#End Region

#Region "BeenInCare"

    ''' <summary>
    ''' A string column whose VSEditor attribute carries MaxLength 1. The getter uses the same
    ''' design-mode, model, lookup order as the key columns.
    ''' </summary>
    <VSEditor("tblRequestConnection", "BeenInCare", MaxLength:=1)> _
     Public Property BeenInCare As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BeenInCare Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.BeenInCare
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of String)("BeenInCare")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is rejected along with a missing model, so this setter cannot set the string
            ' to Nothing; assign "" to empty it.
            If Me.ItemModel Is Nothing OrElse value Is Nothing Then Return

            Dim currentValue As String = Me.ItemModel.BeenInCare

            ' Only BeenInCare is raised on change. The setter raises no _Visible notification, so
            ' a binding on BeenInCare_Visible is not refreshed by this setter.
            If Me.ChangePropertyValue(Me.ItemModel.BeenInCare, value, "BeenInCare") Then
                Me.RaisePropertyChanged("BeenInCare")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("BeenInCare", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property BeenInCare_Label As String
        Get
            Dim Lbl As String = ""

            ' Same label lookup as the other columns: a user label when UserGetLabelDsc returns
            ' True, otherwise the language string keyed BeenInCare.
            If Me.UserGetLabelDsc("BeenInCare", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If

            Return Lbl
        End Get
    End Property

    Public ReadOnly Property BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In VB, = "" on a String is also True for Nothing, so both an empty value
                        ' and a missing value hide the field in Edit mode when user code leaves
                        ' visibility unspecified.
                        If Me.BeenInCare = "" Then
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

    Public ReadOnly Property BeenInCare_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("BeenInCare")

            ' An empty or missing user tooltip falls back to the language string keyed
            ' BeenInCare_ToolTip.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("BeenInCare_ToolTip", "Enter Been In Care")
            End If

            Return ToolTip
        End Get
    End Property

#End Region

#Region "ContactID"

    ''' <summary>
    ''' A nullable key column handled exactly like ActivityPlan, except that a change also notifies
    ''' ContactID_ContactLK.
    ''' </summary>
    <VSEditor("tblRequestConnection", "ContactID")> _
     Public Property ContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If ItemModel.ContactID IsNot Nothing AndAlso ItemModel.ContactID.HasValue Then
                    Return ItemModel.ContactID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("ContactID")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' No model means no write and no modified flags.
            If Me.ItemModel Is Nothing Then Return

            Dim currentValue As Guid? = Me.ItemModel.ContactID

            If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then
                Me.RaisePropertyChanged("ContactID")
                Me.RaisePropertyChanged("ContactID_Visible")
                Me.RaisePropertyChanged("ContactID_ContactLK")

            End If
            Me.ItemModel.MarkAsModified()
            ' Runs whether or not ChangePropertyValue reported a change.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("ContactID", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("ContactID", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' True exactly when ContactID has a value. Checking does not pick a contact, so the box reads
    ''' as checked only once a key is assigned. Unchecking clears the key through the ContactID
    ''' setter.
    ''' </summary>
    Public Property ContactID_IsChecked As Boolean
        Get
            Return Me.ContactID.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.ContactID.HasValue
            If value = False Then
                Me.ContactID = Nothing
            End If
            Me.RaisePropertyChanged("ContactID_IsChecked")
            'showVisibility
            Me.RaisePropertyChanged("ContactID_Visible")

            ' Receives the state from before the toggle, so a call that leaves the state the same
            ' still records a modification.
            Me.PropertyModified("ContactID_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Edit mode without a user override shows the field only when a contact
                        ' key is present.
                        If Me.ContactID Is Nothing Then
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

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ContactID")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If

            Return ToolTip
        End Get
    End Property


#End Region

#Region "DietaryNeeds"

    ''' <summary>
    ''' A string column whose VSEditor attribute carries MaxLength 10000. It follows the same read
    ''' chain and update steps as BeenInCare.
    ''' </summary>
    <VSEditor("tblRequestConnection", "DietaryNeeds", MaxLength:=10000)> _
     Public Property DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DietaryNeeds Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.DietaryNeeds
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of String)("DietaryNeeds")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored, so the value can be emptied only with "".
            If Me.ItemModel Is Nothing OrElse value Is Nothing Then Return

            Dim currentValue As String = Me.ItemModel.DietaryNeeds

            If Me.ChangePropertyValue(Me.ItemModel.DietaryNeeds, value, "DietaryNeeds") Then
                ' Only the value is notified; DietaryNeeds_Visible depends on this value but is
                ' not raised here.
                Me.RaisePropertyChanged("DietaryNeeds")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("DietaryNeeds", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property DietaryNeeds_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("DietaryNeeds", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If

            Return Lbl
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Both "" and Nothing count as empty here, so an empty entry in Edit mode
                        ' hides the field when user code leaves visibility unspecified.
                        If Me.DietaryNeeds = "" Then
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

    Public ReadOnly Property DietaryNeeds_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DietaryNeeds")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DietaryNeeds_ToolTip", "Enter Dietary Needs")
            End If

            Return ToolTip
        End Get
    End Property


#End Region

#Region "DOB"

    ''' <summary>
    ''' UserGetFormattedValue takes precedence; when it returns True, Formatted as passed to it is
    ''' returned. Otherwise a set DOB is formatted as dd-MMM-yy with the current thread's UI
    ''' culture: a two-digit day, the month abbreviation in the UI language, and a two-digit year.
    ''' An empty DOB gives "".
    ''' </summary>
    Public ReadOnly Property DOB_Formatted() As String
        Get
            Dim Formatted As String = ""

            If UserGetFormattedValue("DOB", Formatted) = False Then
                If Me.DOB.HasValue = True Then
                    Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DOB)
                End If
            End If

            Return Formatted

        End Get
    End Property

    ''' <summary>
    ''' A nullable date column. Its setter also notifies DOB_Formatted, so the text form follows the
    ''' value.
    ''' </summary>
    <VSEditor("tblRequestConnection", "DOB")> _
     Public Property DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' An empty date yields Nothing whichever test catches it.
                If ItemModel.DOB IsNot Nothing AndAlso ItemModel.DOB.HasValue Then
                    Return ItemModel.DOB
                Else
                    Return Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of Date?)("DOB")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Ignored without a bound model, like the other setters.
            If Me.ItemModel Is Nothing Then Return

            ' Old date kept so PropertyModified can report it.
            Dim currentValue As Date? = Me.ItemModel.DOB

            If Me.ChangePropertyValue(Me.ItemModel.DOB, value, "DOB") Then
                Me.RaisePropertyChanged("DOB")
                ' Raised only on a real change, together with the value and its visibility.
                Me.RaisePropertyChanged("DOB_Formatted")
                Me.RaisePropertyChanged("DOB_Visible")

            End If
            ' The modified flags are set even when the date did not change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("DOB", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim Lbl As String = ""

            ' Falls back to the language string keyed DOB when no user label is supplied.
            If Me.UserGetLabelDsc("DOB", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' Unlike the key columns, checking fills in a value: today's date with its time part at
    ''' midnight. It does so even when a date is already set, so checking again replaces an existing
    ''' DOB. Unchecking clears it.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return Me.DOB.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.DOB.HasValue
            ' CType(Nothing, Date?) keeps the If operator's result typed as Date?. A bare Nothing
            ' would be taken as Date and give Date.MinValue instead of an empty value.
            Me.DOB = If(value, Date.Now.Date, CType(Nothing, Date?))
            Me.RaisePropertyChanged("DOB_IsChecked")
            'showVisibility
            Me.RaisePropertyChanged("DOB_Visible")

            Me.PropertyModified("DOB_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A missing date hides the field in Edit mode unless user code forces
                        ' visibility.
                        If Me.DOB Is Nothing Then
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

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DOB")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter DOB")
            End If

            Return ToolTip
        End Get
    End Property


#End Region

#Region "Email"

    ''' <summary>
    ''' A string column whose VSEditor attribute carries MaxLength 30. Its getter, setter and
    ''' companions follow the BeenInCare pattern.
    ''' </summary>
    <VSEditor("tblRequestConnection", "Email", MaxLength:=30)> _
     Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.Email
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of String)("Email")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Rejects Nothing, so clearing needs "".
            If Me.ItemModel Is Nothing OrElse value Is Nothing Then Return

            Dim currentValue As String = Me.ItemModel.Email

            If Me.ChangePropertyValue(Me.ItemModel.Email, value, "Email") Then
                Me.RaisePropertyChanged("Email")

            End If
            ' Flags are set regardless of whether the address text changed.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("Email", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("Email", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return Lbl
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Empty or Nothing hides the field in Edit mode without an override.
                        If Me.Email = "" Then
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

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Email")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            End If

            Return ToolTip
        End Get
    End Property


#End Region

#Region "EthnicGroup"

    ''' <summary>
    ''' A nullable key column like ActivityPlan; a change also notifies EthnicGroup_EthnicGroupLK.
    ''' </summary>
    <VSEditor("tblRequestConnection", "EthnicGroup")> _
     Public Property EthnicGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If ItemModel.EthnicGroup IsNot Nothing AndAlso ItemModel.EthnicGroup.HasValue Then
                    Return ItemModel.EthnicGroup
                Else
                    Return Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("EthnicGroup")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' No model, no write.
            If Me.ItemModel Is Nothing Then Return

            Dim currentValue As Guid? = Me.ItemModel.EthnicGroup

            ' Notifications are raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Me.ItemModel.EthnicGroup, value, "EthnicGroup") Then
                Me.RaisePropertyChanged("EthnicGroup")
                Me.RaisePropertyChanged("EthnicGroup_Visible")
                Me.RaisePropertyChanged("EthnicGroup_EthnicGroupLK")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("EthnicGroup", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property EthnicGroup_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("EthnicGroup", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If

            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' Checking assigns the first entry of AvailableEthnicGroupLK to EthnicGroup_EthnicGroupLK. If
    ''' the list is empty, a message is shown and nothing is selected, so the getter still reports
    ''' False. Unchecking clears EthnicGroup through its setter.
    ''' </summary>
    Public Property EthnicGroup_IsChecked As Boolean
        Get
            Return Me.EthnicGroup.HasValue
        End Get
        Set(value As Boolean)
            ' State before the toggle, passed to PropertyModified at the end.
            Dim previousValue As Boolean = Me.EthnicGroup.HasValue
            If value = False Then
                Me.EthnicGroup = Nothing
            Else
                ' Checked first because the (0) index below needs at least one entry.
                If AvailableEthnicGroupLK.Count = 0 Then
                    ' The message title uses the current label; with no user label that gives
                    ' "Select Ethnic Group".
                    BaseViewModel.DisplayMessage("Select " & Me.EthnicGroup_Label, "No 'Ethnic Groups' found. Please close this form and define at least one 'Ethnic Group' in order to select this option")
                Else
                    Me.EthnicGroup_EthnicGroupLK = AvailableEthnicGroupLK(0)
                    ' Raised explicitly after the selection is assigned, so bindings on the
                    ' selected lookup refresh.
                    Me.RaisePropertyChanged("EthnicGroup_EthnicGroupLK")
                End If

            End If
            ' Raised on every path, including the empty-list path where nothing changed.
            Me.RaisePropertyChanged("EthnicGroup_IsChecked")
            'showVisibility
            Me.RaisePropertyChanged("EthnicGroup_Visible")

            Me.PropertyModified("EthnicGroup_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset group hides the field in Edit mode when user code does not
                        ' decide.
                        If Me.EthnicGroup Is Nothing Then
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

    Public ReadOnly Property EthnicGroup_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("EthnicGroup")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("EthnicGroup_ToolTip", "Enter Ethnic Group")
            End If

            Return ToolTip
        End Get
    End Property

#End Region

#Region "EthnicitySelfIdentify"

    ''' <summary>
    ''' A string column whose VSEditor attribute carries MaxLength 30, handled like the other string
    ''' columns.
    ''' </summary>
    <VSEditor("tblRequestConnection", "EthnicitySelfIdentify", MaxLength:=30)> _
     Public Property EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.EthnicitySelfIdentify
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of String)("EthnicitySelfIdentify")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored; "" is the way to empty this value.
            If Me.ItemModel Is Nothing OrElse value Is Nothing Then Return

            Dim currentValue As String = Me.ItemModel.EthnicitySelfIdentify

            ' Only the value itself is notified on change.
            If Me.ChangePropertyValue(Me.ItemModel.EthnicitySelfIdentify, value, "EthnicitySelfIdentify") Then
                Me.RaisePropertyChanged("EthnicitySelfIdentify")

            End If
            ' Modified flags are set even when the value is unchanged.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("EthnicitySelfIdentify", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("EthnicitySelfIdentify", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If

            Return Lbl
        End Get
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' "" and Nothing both count as empty for Edit-mode visibility.
                        If Me.EthnicitySelfIdentify = "" Then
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

    Public ReadOnly Property EthnicitySelfIdentify_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("EthnicitySelfIdentify")

            ' Falls back to the language string keyed EthnicitySelfIdentify_ToolTip when no user
            ' tooltip is given.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify_ToolTip", "Enter Ethnicity Self Identify")
            End If

            Return ToolTip
        End Get
    End Property


#End Region

#Region "FirstName"

    ''' <summary>
    ''' A string column whose VSEditor attribute carries MaxLength 30. The getter reads from the
    ''' design constant, the model or the lookup view model, in that order.
    ''' </summary>
    <VSEditor("tblRequestConnection", "FirstName", MaxLength:=30)> _
     Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of String)("FirstName")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' A missing model or a Nothing value leaves the name unchanged, with no flags set.
            If Me.ItemModel Is Nothing OrElse value Is Nothing Then Return

            ' Old name kept for PropertyModified.
            Dim currentValue As String = Me.ItemModel.FirstName

            ' FirstName is raised only when ChangePropertyValue reports a change;
            ' FirstName_Visible is not raised.
            If Me.ChangePropertyValue(Me.ItemModel.FirstName, value, "FirstName") Then
                Me.RaisePropertyChanged("FirstName")

            End If
            ' These flags are set even if the same name is assigned again.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified("FirstName", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim Lbl As String = ""

            If Me.UserGetLabelDsc("FirstName", Lbl) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return Lbl
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode with no override, an empty or missing name hides the field.
                        If Me.FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("FirstName")

            ' An empty user tooltip falls back to the language string keyed FirstName_ToolTip.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If

            Return ToolTip
        End Get
    End Property


#End Region


#End Region

End Class
