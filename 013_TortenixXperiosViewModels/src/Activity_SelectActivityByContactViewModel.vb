' Wraps one row of the Activity_SelectActivityByContactModel entity as a bindable list item,
' putting each model field behind a typed property plus companion _Label, _Visible and _ToolTip
' properties, and for nullable fields an _IsChecked switch; the three dates also get a _Formatted
' text. Every field getter reads through ItemModel, which casts the base ItemModelBase, and every
' setter writes back through ChangePropertyValue and then marks the model, the item and, when
' attached, the parent collection as modified. Labels, visibility, tooltips and formatted text
' each ask a user hook first and fall back to a built-in default. The constructor must link the
' parent collection before InitialiseViewModel runs, and the model is assigned only after
' construction.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

'================================================================================
' Class Activity_SelectActivityByContactViewModel
'
' List item view model for a single row of
'   Entity : Activity_SelectActivityByContactModel
'================================================================================
Public Class Activity_SelectActivityByContactViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing when the item was built in design
    ''' mode or without a collection, and CType throws InvalidCastException if the base slot holds
    ''' an object of another collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Activity_SelectActivityByContactViewModelCollection
        Get
            ' Every setter below dereferences this when Attached is True, so an attached item must
            ' always have a real collection here or those setters fail with a
            ' NullReferenceException.
            Return CType(Me.ParentListCollection, Activity_SelectActivityByContactViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase that every field property reads and writes through. It stays
    ''' Nothing until a model is assigned, and in that state the getters return defaults and the
    ''' setters exit without doing anything.
    ''' </summary>
    Public Property ItemModel() As Models.Activity_SelectActivityByContactModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds some other model type, so
            ' only Activity_SelectActivityByContactModel instances may be stored in the base slot.
            Return CType(Me.ItemModelBase, Models.Activity_SelectActivityByContactModel)
        End Get
        Set(value As Models.Activity_SelectActivityByContactModel)
            ' Stores straight into the base slot. The design-mode factory at the end of the class
            ' assigns through the base member instead, which ends in the same storage.
            Me.ItemModelBase = value
        End Set
    End Property

#Region " designer generated properties "

    ''' <summary>
    ''' The MaxLength of 100 travels only as attribute metadata on the property. The setter below
    ''' does not check or trim the length, so longer text reaches the model unchanged.
    ''' </summary>
    <Core.VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            ' In design mode a fixed placeholder is returned so a visual designer can show text
            ' without any model being loaded.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
            ' With no model this returns Nothing. VB's "=" treats Nothing as equal to "", so the
            ' visibility check below handles this case the same as an empty description.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityDsc
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped silently, so this property can never clear the field
            ' to Nothing. Assigning "" does pass through and is stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
            ' later receives what the field held before this assignment.
            Dim OldValue As String = ItemModel.ActivityDsc
            ' The change notification is raised only when ChangePropertyValue returns True. The
            ' name string passed in must match the property name exactly for bindings to refresh.
            If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                RaisePropertyChanged("ActivityDsc")
            End If
            ' This step and the three after it sit outside the If, so they run even when
            ' ChangePropertyValue reported no change. Assigning the same text again still flags
            ' the model, this item and the parent collection, and it still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' Only attached items push their dirty state up to the collection. An item built with
            ' Attach False marks just itself and its model.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The final True argument is passed the same way by every field setter in this class,
            ' together with the field name and the captured old value.
            PropertyModified("ActivityDsc", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' If the UserGetLabelDsc hook returns True, its ByRef Dsc text wins. Otherwise the
    ''' XperiosLanguage lookup is asked for key "ActivityDsc" with "Activity" as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivityDsc", Dsc) Then Return Dsc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
        End Get
    End Property

    ''' <summary>
    ''' Maps the result of the user visibility hook to a Boolean. Any enum value that no Case
    ''' matches falls through to the final Return False, so the field is hidden.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' VisibleUnlessReadOnly hides the field only in list view, and only when it is
                ' empty. In every other view mode it shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' Both Nothing and "" compare equal to "" in VB, so a row with no
                        ' description hides this column in list view. Text such as "x" keeps it
                        ' shown.
                        If ActivityDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            ' VB string "=" treats Nothing as "", so the built-in "Enter ActivityDsc" text is used
            ' whether the user hook returns Nothing or an empty string.
            Dim TT As String = Me.UserDefinedToolTip("ActivityDsc")
            If TT = "" Then TT = "Enter ActivityDsc"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Guid field, so unlike the Guid? fields further down it has no
    ''' _IsChecked companion and no HasValue test.
    ''' </summary>
    <Core.VSEditor("", "ActivityID")>
    Public Property ActivityID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returning Nothing from a Guid property yields the default Guid value, because a
            ' value type cannot hold null.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityID
        End Get
        Set(value As System.Guid)
            ' There is no value-is-Nothing guard here because a Guid argument always carries a
            ' value. Only a missing model stops the write.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid = ItemModel.ActivityID
            If ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
                RaisePropertyChanged("ActivityID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivityID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityID_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivityID", Dsc) Then Return Dsc
            ' If the label hook declines, the language lookup falls back to "Activity ID".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
        End Get
    End Property

    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' In this case the field shows in every view mode, including list view. Unlike
                ' most fields here, an empty value never hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            ' Reached only for enum values that none of the three Case branches names.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityID_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ActivityID")
            ' If the user hook supplies no tooltip, the built-in "Enter ActivityID" text is used
            ' instead.
            If TT = "" Then TT = "Enter ActivityID"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Carries MaxLength 1 as metadata only. The setter accepts longer strings without checking
    ''' them.
    ''' </summary>
    <Core.VSEditor("", "ActivityStatus", MaxLength:=1)>
    Public Property ActivityStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityStatus Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityStatus
        End Get
        Set(value As String)
            ' A Nothing status is ignored, as with the other string setters, so the stored status
            ' cannot be set to Nothing through here.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.ActivityStatus
            If ChangePropertyValue(ItemModel.ActivityStatus, value, "ActivityStatus") Then
                RaisePropertyChanged("ActivityStatus")
            End If
            ItemModel.MarkAsModified()
            ' This follows the same unconditional modified chain as ActivityDsc, so rewriting an
            ' unchanged status still dirties the parent collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivityStatus", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityStatus_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivityStatus", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Activity Status".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, an empty or Nothing status hides the column. A
                        ' one-character status keeps it visible.
                        If ActivityStatus = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ActivityStatus")
            If TT = "" Then TT = "Enter ActivityStatus"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' An Integer field with no MaxLength, so numeric range checks are not expressed here at all.
    ''' </summary>
    <Core.VSEditor("", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval() As Integer
        Get
            ' The design placeholder is 1 rather than 0, so in design mode a list view would not
            ' hide this field for being empty.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no model, Nothing converts to Integer 0. That value hides the field under
            ' VisibleUnlessReadOnly in list view.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ApplicantsRequireApproval
        End Get
        Set(value As Integer)
            ' A value type needs no Nothing guard, so any Integer, including 0 or a negative
            ' number, reaches ChangePropertyValue.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Integer = ItemModel.ApplicantsRequireApproval
            If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
                RaisePropertyChanged("ApplicantsRequireApproval")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ApplicantsRequireApproval", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ApplicantsRequireApproval", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Applicants Require Approval".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' Zero counts as empty here. A value of 0 hides the column in list view,
                        ' while 1 or any other non-zero value, negative included, keeps it shown.
                        If ApplicantsRequireApproval = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ApplicantsRequireApproval")
            If TT = "" Then TT = "Enter ApplicantsRequireApproval"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Builds display text for the nullable date. A user formatter takes priority, then a fixed
    ''' dd-MMM-yy pattern applies, and an unset date gives an empty result.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted() As String
        Get
            Dim Frm As String = ""
            ' Frm is passed ByRef, so when the hook returns True its text is returned unchanged
            ' and the built-in pattern is skipped.
            If UserGetFormattedValue("ApplicationDateTime", Frm) Then Return Frm

            If ApplicationDateTime.HasValue Then
                ' The pattern is rendered under the current UI culture, so month abbreviations
                ' follow the user's language. For example, the design-mode date 01-Jan-2000 prints
                ' as "01-Jan-00" under an English UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            ' Reached when the date is unset. This returns Frm as the hook left it, and Frm
            ' started as an empty string.
            Return Frm
        End Get
    End Property
    <Core.VSEditor("", "ApplicationDateTime")>
    Public Property ApplicationDateTime() As DateTime?
        Get
            ' CDate parses this text using the current culture's rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            ' Makes an unset model date come back as Nothing before the value is returned.
            If Not ItemModel.ApplicationDateTime.HasValue Then Return Nothing
            Return ItemModel.ApplicationDateTime
        End Get
        Set(value As DateTime?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As DateTime? = ItemModel.ApplicationDateTime
            ' Besides the date itself, the formatted text and visibility are both derived from
            ' this value, so all three notifications fire together when a change is reported.
            If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                RaisePropertyChanged("ApplicationDateTime")
                RaisePropertyChanged("ApplicationDateTime_Formatted")
                RaisePropertyChanged("ApplicationDateTime_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Uses the same unconditional modified chain as the other setters, so clearing an
            ' already empty date still marks everything modified.
            PropertyModified("ApplicationDateTime", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ApplicationDateTime", Dsc) Then Return Dsc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style switch for the nullable date. It reads as checked exactly when a date is
    ''' present.
    ''' </summary>
    Public Property ApplicationDateTime_IsChecked() As Boolean
        Get
            Return Not Me.ApplicationDateTime Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.ApplicationDateTime Is Nothing
            ' Unchecking clears the date through the full ApplicationDateTime setter. A typed
            ' Nothing local is assigned so the value arrives as an empty DateTime?.
            If Not value Then
                Dim tmp As DateTime? = Nothing
                Me.ApplicationDateTime = tmp
            Else
                ' Checking stores today's date at midnight through the ApplicationDateTime setter.
                ' This replaces any existing date, even when the box was already checked.
                Me.ApplicationDateTime = Now.Date
            End If
            ' These notifications fire after the date setter has finished its own notifications
            ' and modified flags, and they fire even when nothing changed.
            RaisePropertyChanged("ApplicationDateTime_IsChecked")
            RaisePropertyChanged("ApplicationDateTime_Visible")
            ' The previous checked state, captured before the date was touched, is reported as the
            ' old value under the _IsChecked name.
            Me.PropertyModified("ApplicationDateTime_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view an unset date hides the column. Any stored date keeps it
                        ' visible.
                        If Not ApplicationDateTime.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ApplicationDateTime")
            ' If the user hook supplies no tooltip, the default text is "Enter
            ' ApplicationDateTime".
            If TT = "" Then TT = "Enter ApplicationDateTime"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 is attribute metadata only. Reference strings longer than 20 characters are not
    ''' rejected by this setter.
    ''' </summary>
    <Core.VSEditor("", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ApplicationRef
        End Get
        Set(value As String)
            ' As with the other strings, a Nothing reference is ignored, while "" is accepted and
            ' stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.ApplicationRef
            If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                RaisePropertyChanged("ApplicationRef")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ApplicationRef", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ApplicationRef", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Application Ref".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, an empty or Nothing reference hides the column.
                        If ApplicationRef = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ApplicationRef")
            If TT = "" Then TT = "Enter ApplicationRef"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so the value can be truly absent. Visibility and the _IsChecked switch both
    ''' key off HasValue.
    ''' </summary>
    <Core.VSEditor("", "AssociatedHireID")>
    Public Property AssociatedHireID() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' Turns an empty model value into an explicit Nothing before returning.
            If Not ItemModel.AssociatedHireID.HasValue Then Return Nothing
            Return ItemModel.AssociatedHireID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid? = ItemModel.AssociatedHireID
            ' Visibility depends on whether a value is present, so a reported change also
            ' re-raises AssociatedHireID_Visible.
            If ChangePropertyValue(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
                RaisePropertyChanged("AssociatedHireID")
                RaisePropertyChanged("AssociatedHireID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The old value may be an empty Guid?, and it is handed on unchanged to
            ' PropertyModified.
            PropertyModified("AssociatedHireID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AssociatedHireID", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Associated Hire ID".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
        End Get
    End Property

    Public Property AssociatedHireID_IsChecked() As Boolean
        Get
            ' Is Nothing on a Guid? is True when HasValue is False, so this reports whether an ID
            ' is present.
            Return Not Me.AssociatedHireID Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.AssociatedHireID Is Nothing
            If Not value Then
                Dim tmp As System.Guid? = Nothing
                Me.AssociatedHireID = tmp
            Else
                Dim tmp As System.Guid? = Nothing
                Me.AssociatedHireID = tmp
            End If
            ' Raised after the AssociatedHireID setter has already sent its own notifications.
            RaisePropertyChanged("AssociatedHireID_IsChecked")
            RaisePropertyChanged("AssociatedHireID_Visible")
            Me.PropertyModified("AssociatedHireID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssociatedHireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' Only list view consults HasValue. There a missing ID hides the field,
                        ' and any stored Guid shows it.
                        If Not AssociatedHireID.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AssociatedHireID_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("AssociatedHireID")
            If TT = "" Then TT = "Enter AssociatedHireID"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-Guid pattern as AssociatedHireID. Getter, setter, check switch and visibility
    ''' all behave alike, keyed on the Booker value.
    ''' </summary>
    <Core.VSEditor("", "Booker")>
    Public Property Booker() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' An unset model value comes back as Nothing, and the Booker_IsChecked getter uses
            ' that result.
            If Not ItemModel.Booker.HasValue Then Return Nothing
            Return ItemModel.Booker
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid? = ItemModel.Booker
            If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                ' Booker_Visible is re-raised because list-view visibility flips when the value
                ' moves between present and absent.
                RaisePropertyChanged("Booker")
                RaisePropertyChanged("Booker_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Booker", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Booker", Dsc) Then Return Dsc
            ' The key and the default label are both "Booker" when the hook declines.
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Booker", "Booker")
        End Get
    End Property

    Public Property Booker_IsChecked() As Boolean
        Get
            ' Checked means a Booker value is currently stored.
            Return Not Me.Booker Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.Booker Is Nothing
            If Not value Then
                Dim tmp As System.Guid? = Nothing
                Me.Booker = tmp
            Else
                Dim tmp As System.Guid? = Nothing
                Me.Booker = tmp
            End If
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            ' The old checked state is recorded before any change to Booker.
            Me.PropertyModified("Booker_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a row with no Booker hides this field.
                        If Not Booker.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("Booker")
            If TT = "" Then TT = "Enter Booker"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Another nullable Guid following the same pattern. It is surfaced under the name Debtor.
    ''' </summary>
    <Core.VSEditor("", "Debtor")>
    Public Property Debtor() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.Debtor.HasValue Then Return Nothing
            Return ItemModel.Debtor
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid? = ItemModel.Debtor
            ' When a change is reported, both Debtor and Debtor_Visible are raised, so a bound
            ' list view can show or hide the column for this row.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
            End If
            ItemModel.MarkAsModified()
            ' An attached item marks its parent collection dirty on every Debtor assignment,
            ' whether or not the value changed.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Debtor", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Debtor", Dsc) Then Return Dsc
            ' The key and the default label are both "Debtor" when the hook declines.
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public Property Debtor_IsChecked() As Boolean
        Get
            ' Reports True while a Debtor value is present, and False once it is cleared or was
            ' never set.
            Return Not Me.Debtor Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.Debtor Is Nothing
            If Not value Then
                Dim tmp As System.Guid? = Nothing
                Me.Debtor = tmp
            Else
                Dim tmp As System.Guid? = Nothing
                Me.Debtor = tmp
            End If
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            Me.PropertyModified("Debtor_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, an unset Debtor hides the field. Other view modes always
                        ' show it under this rule.
                        If Not Debtor.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("Debtor")
            If TT = "" Then TT = "Enter Debtor"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Same three-step formatting as ApplicationDateTime_Formatted, applied to EndDate.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim Frm As String = ""
            If UserGetFormattedValue("EndDate", Frm) Then Return Frm

            If EndDate.HasValue Then
                ' Uses the dd-MMM-yy pattern under the UI culture, giving two-digit day and year
                ' with an abbreviated month name.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return Frm
        End Get
    End Property
    <Core.VSEditor("", "EndDate")>
    Public Property EndDate() As DateTime?
        Get
            ' The design-mode sample date is parsed from text under the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.EndDate.HasValue Then Return Nothing
            Return ItemModel.EndDate
        End Get
        Set(value As DateTime?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As DateTime? = ItemModel.EndDate
            ' A reported change re-raises the value, its formatted text and its visibility,
            ' because all three depend on this date.
            If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                RaisePropertyChanged("EndDate")
                RaisePropertyChanged("EndDate_Formatted")
                RaisePropertyChanged("EndDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EndDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("EndDate", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "End Date".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("EndDate", "End Date")
        End Get
    End Property

    Public Property EndDate_IsChecked() As Boolean
        Get
            Return Not Me.EndDate Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.EndDate Is Nothing
            ' Unchecking clears EndDate through its setter, which also fires that setter's
            ' notifications.
            If Not value Then
                Dim tmp As DateTime? = Nothing
                Me.EndDate = tmp
            Else
                ' Checking stamps today's date with no time part, and it overwrites an existing
                ' end date even if one was already set.
                Me.EndDate = Now.Date
            End If
            RaisePropertyChanged("EndDate_IsChecked")
            RaisePropertyChanged("EndDate_Visible")
            Me.PropertyModified("EndDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a missing end date hides the column.
                        If Not EndDate.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("EndDate")
            If TT = "" Then TT = "Enter EndDate"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A nullable Integer. Unlike the non-nullable counts, it can be absent, and it has an
    ''' _IsChecked switch.
    ''' </summary>
    <Core.VSEditor("", "HireAvailable")>
    Public Property HireAvailable() As Integer?
        Get
            ' The design placeholder is 1, so the design surface always shows a value.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.HireAvailable.HasValue Then Return Nothing
            Return ItemModel.HireAvailable
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Integer? = ItemModel.HireAvailable
            ' HireAvailable_Visible is re-raised with the value because its list-view test reads
            ' this number.
            If ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
                RaisePropertyChanged("HireAvailable")
                RaisePropertyChanged("HireAvailable_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("HireAvailable", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("HireAvailable", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Hire Available".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
        End Get
    End Property

    Public Property HireAvailable_IsChecked() As Boolean
        Get
            Return Not Me.HireAvailable Is Nothing
        End Get
        Set(value As Boolean)
            ' Captures whether a value was present before any change.
            Dim OldValue As Boolean = Not Me.HireAvailable Is Nothing
            ' Only unchecking acts here, by clearing the value. Checking leaves the stored number
            ' untouched, so an unset value stays Nothing and the getter keeps returning False.
            If Not value Then
                Dim tmp As Integer? = Nothing
                Me.HireAvailable = tmp
            End If
            RaisePropertyChanged("HireAvailable_IsChecked")
            RaisePropertyChanged("HireAvailable_Visible")
            Me.PropertyModified("HireAvailable_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' This comparison is lifted. Nothing = 0 yields a null Boolean?, which If
                        ' treats as False. So an unset value keeps the field visible in list view,
                        ' and only a stored 0 hides it; 5 stays visible.
                        If HireAvailable = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("HireAvailable")
            If TT = "" Then TT = "Enter HireAvailable"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid following the Booker and Debtor pattern, bound under the name
    ''' InvoiceTransID.
    ''' </summary>
    <Core.VSEditor("", "InvoiceTransID")>
    Public Property InvoiceTransID() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' An unset model value returns Nothing, which drives both InvoiceTransID_IsChecked and
            ' list-view visibility.
            If Not ItemModel.InvoiceTransID.HasValue Then Return Nothing
            Return ItemModel.InvoiceTransID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid? = ItemModel.InvoiceTransID
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                ' Raises the value and its visibility together, since list view shows the field
                ' only while an ID is present.
                RaisePropertyChanged("InvoiceTransID")
                RaisePropertyChanged("InvoiceTransID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("InvoiceTransID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("InvoiceTransID", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Invoice Trans ID".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End Get
    End Property

    Public Property InvoiceTransID_IsChecked() As Boolean
        Get
            ' True exactly while an InvoiceTransID is stored.
            Return Not Me.InvoiceTransID Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.InvoiceTransID Is Nothing
            If Not value Then
                Dim tmp As System.Guid? = Nothing
                Me.InvoiceTransID = tmp
            Else
                Dim tmp As System.Guid? = Nothing
                Me.InvoiceTransID = tmp
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            Me.PropertyModified("InvoiceTransID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a missing transaction ID hides the field.
                        If Not InvoiceTransID.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("InvoiceTransID")
            If TT = "" Then TT = "Enter InvoiceTransID"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' The longest text field here, with MaxLength 1000 recorded as metadata only. This setter
    ''' enforces no limit.
    ''' </summary>
    <Core.VSEditor("", "LeaveReasonInfo", MaxLength:=1000)>
    Public Property LeaveReasonInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LeaveReasonInfo
        End Get
        Set(value As String)
            ' A Nothing reason is ignored, so existing text is kept. To clear it, assign "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.LeaveReasonInfo
            If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                RaisePropertyChanged("LeaveReasonInfo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LeaveReasonInfo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveReasonInfo_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Leave Reason Info".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a blank or Nothing reason hides the column.
                        If LeaveReasonInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("LeaveReasonInfo")
            If TT = "" Then TT = "Enter LeaveReasonInfo"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Integer. With no model, the getter yields 0 rather than Nothing.
    ''' </summary>
    <Core.VSEditor("", "ParentArchive")>
    Public Property ParentArchive() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentArchive
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Integer = ItemModel.ParentArchive
            ' Only ParentArchive itself is re-raised. ParentArchive_Visible is not notified on
            ' change, so a bound list view re-reads visibility only when something else refreshes
            ' it.
            If ChangePropertyValue(ItemModel.ParentArchive, value, "ParentArchive") Then
                RaisePropertyChanged("ParentArchive")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ParentArchive", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ParentArchive_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ParentArchive", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Parent Archive".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
        End Get
    End Property

    Public ReadOnly Property ParentArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A value of 0 hides this field in list view. Any other integer shows it.
                        If ParentArchive = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentArchive_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ParentArchive")
            If TT = "" Then TT = "Enter ParentArchive"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A one-character status by metadata, handled exactly like ActivityStatus, including the
    ''' ignored Nothing assignment.
    ''' </summary>
    <Core.VSEditor("", "ParentStatus", MaxLength:=1)>
    Public Property ParentStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ParentStatus Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentStatus
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.ParentStatus
            ' A change notification goes out only when ChangePropertyValue reports a change. The
            ' dirty flags below are set regardless.
            If ChangePropertyValue(ItemModel.ParentStatus, value, "ParentStatus") Then
                RaisePropertyChanged("ParentStatus")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ParentStatus", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ParentStatus_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ParentStatus", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Parent Status".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
        End Get
    End Property

    Public ReadOnly Property ParentStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, an empty parent status hides the field.
                        If ParentStatus = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentStatus_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ParentStatus")
            If TT = "" Then TT = "Enter ParentStatus"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is metadata only, so a longer first name is stored as given.
    ''' </summary>
    <Core.VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilFirstName
        End Get
        Set(value As String)
            ' A Nothing name is ignored. An empty string is accepted and, in list view, hides the
            ' field.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.PupilFirstName
            If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                RaisePropertyChanged("PupilFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilFirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilFirstName", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Pupil First Name".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, Nothing and "" both hide this column, because VB string
                        ' equality treats them alike.
                        If PupilFirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("PupilFirstName")
            If TT = "" Then TT = "Enter PupilFirstName"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid with the same presence-driven visibility and _IsChecked switch as the other
    ''' optional IDs.
    ''' </summary>
    <Core.VSEditor("", "PupilID")>
    Public Property PupilID() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' Returns Nothing when the model holds no PupilID.
            If Not ItemModel.PupilID.HasValue Then Return Nothing
            Return ItemModel.PupilID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid? = ItemModel.PupilID
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                ' PupilID_Visible is raised alongside the value because presence decides list-view
                ' visibility.
                RaisePropertyChanged("PupilID")
                RaisePropertyChanged("PupilID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Pupil ID".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    Public Property PupilID_IsChecked() As Boolean
        Get
            ' True while a PupilID is present.
            Return Not Me.PupilID Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.PupilID Is Nothing
            If Not value Then
                Dim tmp As System.Guid? = Nothing
                Me.PupilID = tmp
            Else
                Dim tmp As System.Guid? = Nothing
                Me.PupilID = tmp
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            Me.PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a row without a PupilID hides the field.
                        If Not PupilID.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("PupilID")
            If TT = "" Then TT = "Enter PupilID"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Mirrors PupilFirstName, with the same 30-character metadata and the same handling of
    ''' Nothing.
    ''' </summary>
    <Core.VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilLastName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.PupilLastName
            If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                ' Only the value is re-raised. PupilLastName_Visible gets no notification from
                ' this setter.
                RaisePropertyChanged("PupilLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilLastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilLastName", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Pupil Last Name".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, an empty or Nothing surname hides the column.
                        If PupilLastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("PupilLastName")
            If TT = "" Then TT = "Enter PupilLastName"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid like ActivityID. Its visibility rule likewise never hides it for being
    ''' empty.
    ''' </summary>
    <Core.VSEditor("", "ServiceType")>
    Public Property ServiceType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model, this yields the default Guid value through Nothing's conversion to a
            ' value type.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceType
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceType", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ServiceType", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Service Type".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' This branch returns True in list view too. It matches ActivityID and differs
                ' from fields that hide empty values.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ServiceType")
            If TT = "" Then TT = "Enter ServiceType"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Integer whose zero value counts as empty for list-view visibility.
    ''' </summary>
    <Core.VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceTypeCategory
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Integer = ItemModel.ServiceTypeCategory
            ' Only the field notification is raised. The dirty chain below runs for every
            ' assignment.
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                RaisePropertyChanged("ServiceTypeCategory")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceTypeCategory", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Service Type Category".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A category of 0 hides the column in list view. Any non-zero category
                        ' shows it.
                        If ServiceTypeCategory = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            If TT = "" Then TT = "Enter ServiceTypeCategory"
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Same formatting order as the other two dates: the user hook first, then dd-MMM-yy under the
    ''' UI culture, then an empty result for an unset date.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim Frm As String = ""
            If UserGetFormattedValue("StartDate", Frm) Then Return Frm

            If StartDate.HasValue Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return Frm
        End Get
    End Property
    <Core.VSEditor("", "StartDate")>
    Public Property StartDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.StartDate.HasValue Then Return Nothing
            Return ItemModel.StartDate
        End Get
        Set(value As DateTime?)
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As DateTime? = ItemModel.StartDate
            ' A change here also refreshes StartDate_Formatted and StartDate_Visible, so date text
            ' and column visibility stay in step with the value.
            If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                RaisePropertyChanged("StartDate_Formatted")
                RaisePropertyChanged("StartDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("StartDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("StartDate", Dsc) Then Return Dsc
            ' If the label hook declines, the default label text is "Start Date".
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    Public Property StartDate_IsChecked() As Boolean
        Get
            Return Not Me.StartDate Is Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Not Me.StartDate Is Nothing
            ' Unchecking removes the start date, and checking sets it to today at midnight. Both
            ' paths go through the StartDate setter and its dirty-marking.
            If Not value Then
                Dim tmp As DateTime? = Nothing
                Me.StartDate = tmp
            Else
                Me.StartDate = Now.Date
            End If
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            Me.PropertyModified("StartDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessReadOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a missing start date hides the field.
                        If Not StartDate.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim TT As String = Me.UserDefinedToolTip("StartDate")
            If TT = "" Then TT = "Enter StartDate"
            Return TT
        End Get
    End Property

#End Region

    '================================================================
    ' Property ParentUpdateableViewModel
    '
    ' Return Reference to the Updateable View Model containing this Item ViewModel
    '================================================================
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' An item with no collection, such as one built in design mode, has no owning
            ' updateable view model, so this returns Nothing instead of failing.
            If Me.ParentCollection Is Nothing Then Return Nothing
            ' Lookups go through the collection and are never stored on the item, so moving to
            ' another collection changes the result.
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    '================================================================
    ' Property ParentContainerViewModel
    '
    ' Return Reference to the Container View Model containing this Item ViewModel
    '================================================================
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Same guard as above. Without a collection there is no container to report.
            If Me.ParentCollection Is Nothing Then Return Nothing

            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    '======================================================================
    'Constructor Class creates the ViewModel
    '
    Public Sub New(ParentCollection As Activity_SelectActivityByContactViewModelCollection, Attach As Boolean)
        ' In design mode the item is left with no collection, is not attached and is not listed,
        ' so every "If Attached" branch in the setters stays inactive.
        If Not Bootstrapper.IsDesignMode Then
            ' The base slot must be set before the VmList call below, because ParentCollection
            ' reads it. Passing Nothing with Attach True ends in a NullReferenceException at that
            ' call.
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' Attaching registers the item in the collection's list immediately. A detached
                ' item exists apart from that list and does not mark the collection modified when
                ' edited.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Sets the plural entity text on the base view model before initialisation.
        Me.ItemTypeDsc = "Activity_SelectActivityByContacts"
        ' Runs before any model has been assigned, because the constructor never sets
        ' ItemModelBase. At this point ItemModel is still Nothing, and the field getters fall back
        ' to their no-model results.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    '============================================================================================
    'Factory Property to Create the View Model with a dummy Model for design mode
    '
    Public Shared ReadOnly Property Activity_SelectActivityByContactViewModel_DesignMode() As Activity_SelectActivityByContactViewModel
        Get
            ' Builds a fresh collection and asks for attachment. When IsDesignMode is True the
            ' constructor ignores both, so the item ends up unlinked.
            Dim Item As New Activity_SelectActivityByContactViewModel(New Activity_SelectActivityByContactViewModelCollection, True)
            Dim M As New Models.Activity_SelectActivityByContactModel
            ' An empty model is assigned after construction, so design-time bindings have a
            ' non-Nothing ItemModel. In design mode the getters return placeholders before they
            ' reach it.
            Item.ItemModelBase = M
            Return Item
        End Get
    End Property

End Class
