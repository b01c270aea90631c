' Wraps one row of the outstanding-by-teacher request connection list for binding, with each
' column exposed as a value plus companion Label, Visible and ToolTip properties. Every value
' getter reads through ItemModel, which casts the model held by the base class; in design mode it
' returns sample data instead. Every setter follows the same order: capture the old value, hand
' the change to ChangePropertyValue, raise notifications, mark the model and this item modified,
' flag the parent collection if attached, then report the old value to PropertyModified. Label,
' Visible and ToolTip first ask user-level hooks in the base class and only fall back to built-in
' text or rules when those give nothing. The constructor ties the item to its collection, so
' ParentCollection, ParentUpdateableViewModel and ParentContainerViewModel are only useful after
' construction outside design mode.
Option Strict Off
Option Explicit On


Imports System.ComponentModel

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class RequestConnection_SelectOutstandingByTeacherViewModel
    Inherits ListItemBaseViewModel



#Region "'Properties - Lookup List view models'"
#End Region

#Region "'Properties'"
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. Shadows hides any base member of the
    ''' same name, so code holding this object through a base-class reference sees the base member
    ''' rather than this one.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As RequestConnection_SelectOutstandingByTeacherViewModelCollection
        Get
            ' CType returns Nothing when no collection was stored, which is what happens in design
            ' mode, and throws if a collection of another type was assigned to the base property.
            Return CType(MyBase.ParentListCollection, RequestConnection_SelectOutstandingByTeacherViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the row's data; the object itself lives in the base class's ItemModelBase,
    ''' so the base class and this class always share the same model.
    ''' </summary>
    Public Overloads Property ItemModel() As RequestConnection_SelectOutstandingByTeacherModel
        Get
            Return CType(ItemModelBase, RequestConnection_SelectOutstandingByTeacherModel)
        End Get
        Set(value As RequestConnection_SelectOutstandingByTeacherModel)
            ' No type check happens here; Overloads keeps the base member visible, so a model of
            ' another type could still be stored through ItemModelBase and would make the getter's
            ' cast fail.
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' The attribute carries the source table, column and maximum length; this class never reads
    ''' it, so any length limit is applied by whatever inspects the attribute, not by the setter
    ''' below.
    ''' </summary>
    <VSEditorAttribute("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' Design-mode check comes first so the designer shows readable text without needing a
            ' model or a collection.
            If Bootstrapper.IsDesignMode() Then Return "(ActivityPlanDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlanDsc
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely: the model keeps its value and nothing is
            ' marked modified or reported. Assigning an empty string is accepted and stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    ' The old value is read before ChangePropertyValue runs, because afterwards
                    ' the model already holds the new value and PropertyModified needs the earlier
                    ' one.
                    Dim OriginalValue As String = ItemModel.ActivityPlanDsc
                    ' ChangePropertyValue reports whether the value really changed; only then are
                    ' notifications raised. The _Visible notification goes out too, because
                    ' ActivityPlanDsc_Visible depends on whether this text is empty.
                    If Me.ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                        Me.RaisePropertyChanged("ActivityPlanDsc")
                        Me.RaisePropertyChanged("ActivityPlanDsc_Visible")
                    End If
                    ' The marking steps below run even when ChangePropertyValue reported no
                    ' change, so assigning the same text again still leaves the model, this item
                    ' and an attached collection marked modified.
                    ItemModel.MarkAsModified()
                    ' Only items added to the collection's VmList flag the collection; a detached
                    ' item changes its own state and its model but leaves the collection's
                    ' Modified untouched.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' PropertyModified is always the last step, so any handler it reaches sees the
                    ' model, this item and the collection already updated.
                    Me.PropertyModified(Of String)("ActivityPlanDsc", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each _Label property follows this pattern: a user-defined label wins, otherwise the language
    ''' lookup is asked using the field name as the key together with a readable English text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim UserLabelDsc As String = ""
            ' UserGetLabelDsc fills UserLabelDsc and returns True when a user label exists; only a
            ' False result leads to the language lookup.
            If Me.UserGetLabelDsc("ActivityPlanDsc", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If

            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Each _Visible property follows this rule set. NotVisible hides the field, FieldIsEditable
    ''' shows it, and FieldIsFixed shows it everywhere except in the lookup editor, where it is
    ''' shown only if it holds a value.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    ' Example: FieldIsFixed in any mode other than LookupEditor returns True at
                    ' once, so the emptiness test on the next line only matters inside the lookup
                    ' editor.
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    ' VB string equality treats Nothing as equal to "", so a missing model, which
                    ' makes the getter return Nothing, hides the field just as empty text does.
                    If ActivityPlanDsc = "" Then Return False
                    Return True

            End Select

            ' Reached for any CheckVisibilityEnum value not named in the cases above, so such
            ' values hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each _ToolTip property follows this pattern: a non-empty user-defined tooltip wins,
    ''' otherwise a fixed English "Enter ..." text is returned without a language lookup.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ActivityPlanDsc")
            ' VB's = "" test is also True for Nothing, so a hook that returns Nothing falls back
            ' to the default text as well.
            If UserToolTip = "" Then UserToolTip = "Enter ActivityPlanDsc"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable key value. Unlike the string properties, its setter has no check on the value, so
    ''' assigning Nothing clears the stored ID.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "ContactID")>
    Public Property ContactID As System.Guid?
        Get

            If Bootstrapper.IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Returns the model value only when it has one; both branches end as an empty
                ' Guid?, so the getter never returns a non-null value from a model without a Guid.
                If ItemModel.ContactID.HasValue = True Then Return ItemModel.ContactID
            End If
            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' The only guard is the model: with no ItemModel the assignment is dropped silently,
            ' and nothing is marked or reported.
            If ItemModel IsNot Nothing Then

                Dim OriginalValue As System.Guid? = ItemModel.ContactID
                If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.ContactID, value, "ContactID") Then
                    Me.RaisePropertyChanged("ContactID")
                    Me.RaisePropertyChanged("ContactID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of System.Guid?)("ContactID", OriginalValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("ContactID", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether ContactID holds a value. Reading gives ContactID.HasValue;
    ''' unticking clears the ID, while ticking leaves the current value as it is.
    ''' </summary>
    Public Property ContactID_IsChecked() As Boolean
        Get
            Return Me.ContactID.HasValue
        End Get
        Set(IsChecked As Boolean)

            ' The old ticked state is taken before ContactID is touched, so PropertyModified below
            ' gets the state as it was when the setter was entered.
            Dim OriginalValue As Boolean = Me.ContactID.HasValue
            If Not IsChecked Then
                ' This assignment goes through the ContactID setter, so it also raises ContactID
                ' notifications, marks the model and collection modified, and reports a ContactID
                ' change, before the checkbox's own notifications below.
                Me.ContactID = New Nullable(Of System.Guid)
            Else
                ' Ticking keeps the chosen contact; only an empty box stays empty.
                If Not Me.ContactID.HasValue Then Me.ContactID = New Nullable(Of System.Guid)
            End If
            ' These notifications are raised on every assignment, even when the ticked state did
            ' not change, and are separate from those the ContactID setter raised.
            Me.RaisePropertyChanged("ContactID_IsChecked")
            Me.RaisePropertyChanged("ContactID_Visible")
            Me.PropertyModified(Of Boolean)("ContactID_IsChecked", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rules as the other _Visible properties; under FieldIsFixed in the lookup editor, a
    ''' ContactID with no value hides the field.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If Not ContactID.HasValue Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ContactID")
            If UserToolTip = "" Then UserToolTip = "Enter ContactID"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Value from the contact table. Its setter raises only the ContactName notification on a
    ''' change, so ContactName_Visible, which depends on emptiness, is not re-notified by it.
    ''' </summary>
    <VSEditorAttribute("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(ContactName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactName
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.ContactName
                    If Me.ChangePropertyValue(Of String)(ItemModel.ContactName, value, "ContactName") Then
                        Me.RaisePropertyChanged("ContactName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("ContactName", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("ContactName", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If ContactName = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ContactName")
            If UserToolTip = "" Then UserToolTip = "Enter ContactName"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Read-only display text for DOB. A user formatter wins; otherwise the date is formatted with
    ''' a fixed day-month-year pattern, and a missing date returns UserFormattedValue as
    ''' UserGetFormattedValue left it, which starts as "".
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            ' UserGetFormattedValue returns True when it supplied text; only a False result uses
            ' the built-in format below.
            If Me.UserGetFormattedValue("DOB", UserFormattedValue) = False Then
                If DOB.HasValue = False Then Return UserFormattedValue
                ' Example: a DOB of 2000-01-01 gives "01-Jan-00" under an English UI culture; the
                ' month abbreviation follows CurrentUICulture, so other cultures show other month
                ' names.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
            End If

            Return UserFormattedValue
        End Get
    End Property

    <VSEditorAttribute("tblRequestConnection", "DOB")>
    Public Property DOB As System.DateTime?
        Get
            ' Option Strict Off allows this string to be converted to a Date when it is returned;
            ' the conversion follows the current culture's date parsing.
            If Bootstrapper.IsDesignMode() Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If ItemModel.DOB.HasValue = True Then Return ItemModel.DOB
            End If
            Return Nothing
        End Get
        Set(value As System.DateTime?)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue As System.DateTime? = ItemModel.DOB
                ' DOB_Formatted is also re-notified, because its text is built from DOB and would
                ' otherwise stay stale in the view.
                If Me.ChangePropertyValue(Of System.DateTime?)(ItemModel.DOB, value, "DOB") Then
                    Me.RaisePropertyChanged("DOB")
                    Me.RaisePropertyChanged("DOB_Formatted")
                    Me.RaisePropertyChanged("DOB_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of System.DateTime?)("DOB", OriginalValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("DOB", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of DOB. Unticking clears the date; ticking always stores today's date, even if
    ''' a date was already set.
    ''' </summary>
    Public Property DOB_IsChecked() As Boolean
        Get
            Return Me.DOB.HasValue
        End Get
        Set(IsChecked As Boolean)

            Dim OriginalValue As Boolean = Me.DOB.HasValue
            If Not IsChecked Then
                Me.DOB = New Nullable(Of System.DateTime)
            Else
                ' Example: ticking when DOB already holds 2000-01-01 replaces it with today at
                ' midnight, because Now.Date drops the time; the DOB setter then raises DOB,
                ' DOB_Formatted and DOB_Visible if the value changed.
                Me.DOB = System.DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("DOB_IsChecked")
            Me.RaisePropertyChanged("DOB_Visible")
            Me.PropertyModified(Of Boolean)("DOB_IsChecked", OriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    ' Under FieldIsFixed in the lookup editor, a missing date hides the field; in
                    ' any other view mode it stays visible.
                    If DOB.HasValue = False Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("DOB")
            If UserToolTip = "" Then UserToolTip = "Enter DOB"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Value from the ethnic group table; its setter re-notifies EthnicGroupDsc_Visible along with
    ''' the value, as ActivityPlanDsc does.
    ''' </summary>
    <VSEditorAttribute("tblEthnicGroup", "EthnicGroupDsc", MaxLength:=50)>
    Public Property EthnicGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(EthnicGroupDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.EthnicGroupDsc
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.EthnicGroupDsc
                    If Me.ChangePropertyValue(Of String)(ItemModel.EthnicGroupDsc, value, "EthnicGroupDsc") Then
                        Me.RaisePropertyChanged("EthnicGroupDsc")
                        Me.RaisePropertyChanged("EthnicGroupDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("EthnicGroupDsc", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicGroupDsc_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("EthnicGroupDsc", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("EthnicGroupDsc", "Ethnic Group")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If EthnicGroupDsc = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("EthnicGroupDsc")
            If UserToolTip = "" Then UserToolTip = "Enter EthnicGroupDsc"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text value stored on the request connection; its setter raises only its own
    ''' notification on a change, so EthnicitySelfIdentify_Visible is not re-notified.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "EthnicitySelfIdentify", MaxLength:=30)>
    Public Property EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(EthnicitySelfIdentify Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.EthnicitySelfIdentify
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.EthnicitySelfIdentify
                    If Me.ChangePropertyValue(Of String)(ItemModel.EthnicitySelfIdentify, value, "EthnicitySelfIdentify") Then
                        Me.RaisePropertyChanged("EthnicitySelfIdentify")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("EthnicitySelfIdentify", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("EthnicitySelfIdentify", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If EthnicitySelfIdentify = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("EthnicitySelfIdentify")
            If UserToolTip = "" Then UserToolTip = "Enter EthnicitySelfIdentify"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Value from the gender table; like ActivityPlanDsc, a real change also re-notifies
    ''' GenderDsc_Visible.
    ''' </summary>
    <VSEditorAttribute("tblGender", "GenderDsc", MaxLength:=30)>
    Public Property GenderDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(GenderDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.GenderDsc
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.GenderDsc
                    If Me.ChangePropertyValue(Of String)(ItemModel.GenderDsc, value, "GenderDsc") Then
                        Me.RaisePropertyChanged("GenderDsc")
                        Me.RaisePropertyChanged("GenderDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("GenderDsc", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GenderDsc_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("GenderDsc", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property GenderDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If GenderDsc = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property GenderDsc_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("GenderDsc")
            If UserToolTip = "" Then UserToolTip = "Enter GenderDsc"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text value stored on the request connection; a Nothing assignment is ignored, and only
    ''' the value itself is re-notified on a change.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "GenderSelfIdentify", MaxLength:=30)>
    Public Property GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(GenderSelfIdentify Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.GenderSelfIdentify
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.GenderSelfIdentify
                    If Me.ChangePropertyValue(Of String)(ItemModel.GenderSelfIdentify, value, "GenderSelfIdentify") Then
                        Me.RaisePropertyChanged("GenderSelfIdentify")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("GenderSelfIdentify", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GenderSelfIdentify_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("GenderSelfIdentify", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property GenderSelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If GenderSelfIdentify = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property GenderSelfIdentify_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("GenderSelfIdentify")
            If UserToolTip = "" Then UserToolTip = "Enter GenderSelfIdentify"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable flag, so its setter has no value check; any True or False is passed to
    ''' ChangePropertyValue when a model exists.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "HireRequired")>
    Public Property HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then Return False
            ' Returning Nothing from a Boolean property yields False, so a missing model reads as
            ' "not required".
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.HireRequired
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue As Boolean = ItemModel.HireRequired
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.HireRequired, value, "HireRequired") Then
                    Me.RaisePropertyChanged("HireRequired")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Boolean)("HireRequired", OriginalValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("HireRequired", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    ' Both branches of FieldIsFixed return True, so a Boolean flag is never hidden
                    ' for being empty, not even in the lookup editor.
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("HireRequired")
            If UserToolTip = "" Then UserToolTip = "Enter HireRequired"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Parent name value from the contact table, read and written through the same model as the
    ''' pupil fields.
    ''' </summary>
    <VSEditorAttribute("tblContact", "ParentFirstName", MaxLength:=30)>
    Public Property ParentFirstName As String
        Get
            ' The design-time text is the same one PupilFirstName uses, so the designer shows both
            ' fields with identical sample text.
            If Bootstrapper.IsDesignMode() Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentFirstName
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.ParentFirstName
                    If Me.ChangePropertyValue(Of String)(ItemModel.ParentFirstName, value, "ParentFirstName") Then
                        Me.RaisePropertyChanged("ParentFirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("ParentFirstName", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ParentFirstName_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("ParentFirstName", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ParentFirstName", "Parent First Name")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ParentFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ParentFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If ParentFirstName = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ParentFirstName_ToolTip As String
        Get
            ' The tooltip hook is asked with the key "FirstName" rather than the property name, so
            ' this field and PupilFirstName share one user-defined tooltip and the same default
            ' text.
            Dim UserToolTip As String = Me.UserDefinedToolTip("FirstName")
            If UserToolTip = "" Then UserToolTip = "Enter FirstName"
            Return UserToolTip
        End Get
    End Property

    <VSEditorAttribute("tblContact", "ParentLastName", MaxLength:=30)>
    Public Property ParentLastName As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentLastName
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.ParentLastName
                    If Me.ChangePropertyValue(Of String)(ItemModel.ParentLastName, value, "ParentLastName") Then
                        Me.RaisePropertyChanged("ParentLastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("ParentLastName", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ParentLastName_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("ParentLastName", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ParentLastName", "Parent Last Name")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ParentLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ParentLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If ParentLastName = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ParentLastName_ToolTip As String
        Get
            ' Uses the "LastName" key, the same one PupilLastName_ToolTip uses, so one
            ' user-defined tooltip covers both fields.
            Dim UserToolTip As String = Me.UserDefinedToolTip("LastName")
            If UserToolTip = "" Then UserToolTip = "Enter LastName"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Pupil name value; the setter has the same null and model guards as the other string
    ''' properties and raises only PupilFirstName on a change.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilFirstName
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.PupilFirstName
                    If Me.ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        Me.RaisePropertyChanged("PupilFirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("PupilFirstName", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilFirstName", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If PupilFirstName = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' Shares the "FirstName" tooltip key with ParentFirstName_ToolTip; label and
            ' visibility still use the property's own name.
            Dim UserToolTip As String = Me.UserDefinedToolTip("FirstName")
            If UserToolTip = "" Then UserToolTip = "Enter FirstName"
            Return UserToolTip
        End Get
    End Property

    <VSEditorAttribute("tblRequestConnection", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilLastName
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.PupilLastName
                    If Me.ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then
                        Me.RaisePropertyChanged("PupilLastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("PupilLastName", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilLastName", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If PupilLastName = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Shares the "LastName" tooltip key with ParentLastName_ToolTip.
            Dim UserToolTip As String = Me.UserDefinedToolTip("LastName")
            If UserToolTip = "" Then UserToolTip = "Enter LastName"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Value from the relationship type table; a change raises only the value's own notification,
    ''' not RelationshipTypeDsc_Visible.
    ''' </summary>
    <VSEditorAttribute("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public Property RelationshipTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(RelationshipTypeDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RelationshipTypeDsc
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim OriginalValue As String = ItemModel.RelationshipTypeDsc
                    If Me.ChangePropertyValue(Of String)(ItemModel.RelationshipTypeDsc, value, "RelationshipTypeDsc") Then
                        Me.RaisePropertyChanged("RelationshipTypeDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified(Of String)("RelationshipTypeDsc", OriginalValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RelationshipTypeDsc_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("RelationshipTypeDsc", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    If RelationshipTypeDsc = "" Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RelationshipTypeDsc_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("RelationshipTypeDsc")
            If UserToolTip = "" Then UserToolTip = "Enter RelationshipTypeDsc"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key of the row, so there is no IsChecked companion; without a model the getter
    ''' yields an empty Guid and the setter does nothing.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "RequestConnectionID")>
    Public Property RequestConnectionID As System.Guid
        Get
            If Bootstrapper.IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing converted to a Guid is the type's default value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequestConnectionID
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue As System.Guid = ItemModel.RequestConnectionID
                ' Changing the key follows the same path as any other column: the model is marked
                ' modified and PropertyModified receives the earlier key.
                If Me.ChangePropertyValue(Of System.Guid)(ItemModel.RequestConnectionID, value, "RequestConnectionID") Then
                    Me.RaisePropertyChanged("RequestConnectionID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of System.Guid)("RequestConnectionID", OriginalValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property RequestConnectionID_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("RequestConnectionID", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    ' As with HireRequired, FieldIsFixed always shows this field, because a
                    ' non-nullable Guid has no missing state to hide on.
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("RequestConnectionID")
            If UserToolTip = "" Then UserToolTip = "Enter RequestConnectionID"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable ID stored on the request connection; accepts Nothing like ContactID and re-notifies
    ''' SchoolID_Visible on a real change.
    ''' </summary>
    <VSEditorAttribute("tblRequestConnection", "SchoolID")>
    Public Property SchoolID As System.Guid?
        Get

            If Bootstrapper.IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SchoolID.HasValue = True Then Return ItemModel.SchoolID
            End If
            Return Nothing
        End Get
        Set(value As System.Guid?)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue As System.Guid? = ItemModel.SchoolID
                If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.SchoolID, value, "SchoolID") Then
                    Me.RaisePropertyChanged("SchoolID")
                    Me.RaisePropertyChanged("SchoolID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of System.Guid?)("SchoolID", OriginalValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Me.UserGetLabelDsc("SchoolID", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If

            Return UserLabelDsc
        End Get
    End Property

    Public Property SchoolID_IsChecked() As Boolean
        Get
            Return Me.SchoolID.HasValue
        End Get
        Set(IsChecked As Boolean)

            ' Old ticked state taken before SchoolID is changed, so PropertyModified reports the
            ' state as it was on entry.
            Dim OriginalValue As Boolean = Me.SchoolID.HasValue
            If Not IsChecked Then
                ' Goes through the SchoolID setter, so the change is marked and reported as a
                ' SchoolID change before the checkbox notifications below.
                Me.SchoolID = New Nullable(Of System.Guid)
            Else
                ' Ticking keeps the chosen school; only an empty box stays empty.
                If Not Me.SchoolID.HasValue Then Me.SchoolID = New Nullable(Of System.Guid)
            End If
            Me.RaisePropertyChanged("SchoolID_IsChecked")
            Me.RaisePropertyChanged("SchoolID_Visible")
            Me.PropertyModified(Of Boolean)("SchoolID_IsChecked", OriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsEditable : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.FieldIsFixed
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.LookupEditor Then Return True
                    ' Under FieldIsFixed in the lookup editor, a missing SchoolID hides the field.
                    If Not SchoolID.HasValue Then Return False
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("SchoolID")
            If UserToolTip = "" Then UserToolTip = "Enter SchoolID"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Passes through to the owning collection; returns Nothing when there is no collection, as
    ''' after construction in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through and Nothing guard as ParentUpdateableViewModel, for the container the
    ''' collection belongs to.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "'Methods'"

    ''' <summary>
    ''' Attach decides whether the item joins the collection's VmList. Only attached items later
    ''' flag the collection modified from their setters.
    ''' </summary>
    Public Sub New(ParentCollection As RequestConnection_SelectOutstandingByTeacherViewModelCollection, Attach As Boolean)
        ' In design mode the collection is not stored and Attached is left as it was, so
        ' ParentCollection stays Nothing and setters never reach the collection.
        If Not Bootstrapper.IsDesignMode() Then
            MyBase.ParentListCollection = ParentCollection
            ' Attached is set before the item is added, so the flag is already correct if adding
            ' to VmList triggers code that reads it.
            Attached = Attach
            If Attach Then
                ' Goes through the typed ParentCollection property, which depends on the base
                ' property assigned two lines above; reversing those steps would make this line
                ' fail on a Nothing collection.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set before InitialiseViewModel and DefineMenuToolBar run, so both can read the item type
        ' text; it is set in design mode too.
        Me.ItemTypeDsc = "RequestConnection_SelectOutstandingByTeachers"
        ' Initialisation runs after the collection link and the Attached flag are in place, and
        ' before the menu and toolbar are defined.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a new design-time item on every read, attached to a fresh empty collection and
    ''' holding an empty model, so designers bind to an object whose properties can be read.
    ''' </summary>
    Public Shared ReadOnly Property RequestConnection_SelectOutstandingByTeacherViewModel_DesignMode As RequestConnection_SelectOutstandingByTeacherViewModel
        Get
            ' Because this runs in design mode, the constructor skips the collection and VmList
            ' steps, so the new collection only satisfies the constructor's parameter.
            Dim DesignViewModel As New RequestConnection_SelectOutstandingByTeacherViewModel(New RequestConnection_SelectOutstandingByTeacherViewModelCollection(), True)
            Dim DesignModel As New RequestConnection_SelectOutstandingByTeacherModel()
            ' The model is assigned after construction, so InitialiseViewModel and
            ' DefineMenuToolBar ran with no model in place.
            DesignViewModel.ItemModelBase = DesignModel
            Return DesignViewModel
        End Get
    End Property

#End Region

End Class
