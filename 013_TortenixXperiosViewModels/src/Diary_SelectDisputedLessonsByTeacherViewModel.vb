' Wraps one row of a disputed-lessons-by-teacher result as a bindable list item, exposing each
' field of a Diary_SelectDisputedLessonsByTeacherModel through a property that reads from and
' writes to that model. Each field has companion _Label, _Visible and _ToolTip properties, and
' some also have _Formatted or _IsChecked. These companions first ask for user-level overrides and
' then fall back to language strings or fixed English text. Each field setter that gets past its
' guards writes the value into the model and raises change notifications. It then marks the model,
' the item and, when attached, the parent collection as modified, and records the old value
' through PropertyModified. The item reaches its owning
' Diary_SelectDisputedLessonsByTeacherViewModelCollection through ParentListCollection, and
' reaches its parent view models through that collection; in design mode the getters return
' placeholders and the constructor links to no collection.
Imports System.ComponentModel
Imports Tortenix
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataProxy
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Relies on inherited members such as ParentListCollection, ItemModelBase, Attached, Modified and
''' ViewMode, none of which are declared here; the ItemModel property below is only a typed view
''' over ItemModelBase.
''' </summary>
Public Class Diary_SelectDisputedLessonsByTeacherViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors"

    ''' <summary>
    ''' Attach decides whether the item adds itself to the parent's VmList. With False, the item
    ''' still points at ParentCollection but is not in its list, and its setters leave the
    ''' collection's Modified flag alone because Attached stays False.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectDisputedLessonsByTeacherViewModelCollection, Attach As Boolean)
        MyBase.New()

        ' Do not attach to the parent collection in design mode
        If Not Bootstrapper.IsDesignMode Then
            ' Skipped in design mode, so designer instances neither need a real collection nor add
            ' themselves to one; ParentListCollection then keeps whatever the base constructor
            ' left in it.
            MyBase.ParentListCollection = ParentCollection

            ' Attach self to Parent Collection
            Me.Attached = Attach
            ' Goes through the typed ParentCollection property, so it depends on the assignment
            ' two lines up; a Nothing ParentCollection passed with Attach True would raise a
            ' NullReferenceException here.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' SPECIFY The Object Type
        Me.ItemTypeDsc = "Diary_SelectDisputedLessonsByTeachers"


        ' INITIALISE Sub Components & Menus
        InitialiseViewModel()
        ' Both initialisation calls run after ItemTypeDsc and the parent link are set, so those
        ' values are already in place when they execute.
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a throwaway instance for the designer, backed by a new empty collection and an empty
    ''' model.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectDisputedLessonsByTeacherViewModel_DesignMode As Diary_SelectDisputedLessonsByTeacherViewModel

        Get

            ' Outside design mode the constructor really adds this VM to the new collection's
            ' VmList; in design mode the True passed for Attach has no effect.
            Dim VM As New Diary_SelectDisputedLessonsByTeacherViewModel(New Diary_SelectDisputedLessonsByTeacherViewModelCollection(), True)
            Dim model As New Diary_SelectDisputedLessonsByTeacherModel
            ' The fresh model carries no data, but in design mode the getters return their
            ' placeholders before they ever read it.
            VM.ItemModelBase = model

            Return VM
        End Get
    End Property


#End Region

#Region "Properties"

    ''' <summary>
    ''' DirectCast passes Nothing through but throws InvalidCastException if ParentListCollection
    ''' holds any other collection type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As Diary_SelectDisputedLessonsByTeacherViewModelCollection

        Get
            Return DirectCast(ParentListCollection, Diary_SelectDisputedLessonsByTeacherViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Every field property reads and writes through this typed view of ItemModelBase. Assigning a
    ''' new model switches the whole item to another row, and this setter itself raises no
    ''' notifications.
    ''' </summary>
    Public Overloads Property ItemModel As Diary_SelectDisputedLessonsByTeacherModel
        Get
            Return DirectCast(ItemModelBase, Diary_SelectDisputedLessonsByTeacherModel)
        End Get

        Set(ByVal value As Diary_SelectDisputedLessonsByTeacherModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute ties the field to a table and column with a MaxLength of 100; the setter below
    ''' does not enforce that length itself.
    ''' </summary>
    <VSEditor("tblActivityPlan",
      "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' The design-mode check comes before the model check, so the designer gets a
            ' placeholder even though no real model exists.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlanDsc
        End Get

        Set(ByVal value As String)
            ' A Nothing value is ignored rather than stored, so a binding cannot clear the model
            ' field to Nothing; an empty string still goes through and blanks it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Captured before ChangePropertyValue runs, so PropertyModified below still receives
            ' the value that was there before this call.
            Dim OldValue As String = ItemModel.ActivityPlanDsc
            ' PropertyChanged is raised only when ChangePropertyValue returns True, but the steps
            ' after End If run regardless, so assigning the same text again still marks the model,
            ' item and collection as modified.
            If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                RaisePropertyChanged("ActivityPlanDsc")
            End If

            ItemModel.MarkAsModified()
            ' Only attached items flag the parent collection; a detached item records the change
            ' on itself alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The last step passes the field name, the earlier value and True to PropertyModified,
            ' after the model and all flags are already updated.
            PropertyModified(Of String)("ActivityPlanDsc", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A user-defined label wins when UserGetLabelDsc returns True and fills Result. Otherwise the
    ''' language lookup is keyed by the property name, with the English caption as its second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
        End Get
    End Property
    ''' <summary>
    ''' Hidden and Visible map straight to False and True. ReadOnlyContainer shows the field in
    ''' every view mode except List, where it depends on the value, and any other enum value falls
    ''' through to the final False.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' VB treats Nothing as equal to "", so in List view the field is hidden both
                    ' for empty text and when there is no model and the getter returns Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (ActivityPlanDsc <> "") Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An empty user tooltip is replaced by a fixed English prompt, and so is Nothing, because VB
    ''' compares it equal to "".
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ActivityPlanDsc")
            If Result = "" Then Result = "Enter ActivityPlanDsc"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Guid, so unlike the string fields the setter has no value guard and
    ''' writes any Guid through.
    ''' </summary>
    <VSEditor("tblContact", "AssociationContact")>
    Public Property AssociationContact As Guid
        Get
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When no model is attached, Nothing converts to the Guid type's default value rather
            ' than a null.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AssociationContact
        End Get

        Set(ByVal value As Guid)
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid = ItemModel.AssociationContact
            ' Follows the same notify-then-mark sequence as the text fields, so the modified flags
            ' are set even when the Guid is unchanged.
            If ChangePropertyValue(ItemModel.AssociationContact, value, "AssociationContact") Then
                RaisePropertyChanged("AssociationContact")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("AssociationContact", OldValue, True)

        End Set
    End Property
    Public ReadOnly Property AssociationContact_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AssociationContact", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("AssociationContact", "Association Contact")
        End Get
    End Property
    Public ReadOnly Property AssociationContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssociationContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return True Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AssociationContact_ToolTip As String
        Get
            ' The override and the default prompt are read under the ContactID key, so this shows
            ' the same text as ContactID_ToolTip.
            Dim Result As String = UserDefinedToolTip("ContactID")
            If Result = "" Then Result = "Enter ContactID"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute names no table; the nullable Guid lets a row carry no contact at all.
    ''' </summary>
    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid?
        Get
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' Yields the model's value when it has one and a null Guid? otherwise, which amounts
            ' to returning ItemModel.ContactID unchanged.
            Return If(ItemModel.ContactID.HasValue,
                      ItemModel.ContactID,
                      Nothing)
        End Get

        Set(ByVal value As Guid?)
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid? = ItemModel.ContactID
            ' Unlike the string setters, Nothing is accepted here and clears the model's
            ' ContactID.
            If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
                ' In List view, ContactID_Visible depends on whether ContactID has a value, so it
                ' is re-raised together with the value itself.
                RaisePropertyChanged("ContactID_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("ContactID", OldValue, True)

        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ContactID", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
        End Get
    End Property
    ''' <summary>
    ''' The checked state is not stored anywhere; it is derived each time from whether ContactID
    ''' holds a value.
    ''' </summary>
    Public Overloads Property ContactID_IsChecked As Boolean
        Get
            Return (ContactID.HasValue)
        End Get
        Set(value As Boolean)
            ' Taken before ContactID is reassigned, so the PropertyModified call below logs the
            ' previous checked state.
            Dim OldValue As Boolean = (ContactID.HasValue)
            Dim val As Guid? = ContactID
            If Not value Then
                val = Nothing : ContactID = val
            Else
                val = Nothing : ContactID = val
            End If

            ' These notifications and the Boolean PropertyModified entry come on top of those the
            ' ContactID setter has already produced.
            RaisePropertyChanged("ContactID_IsChecked")
            RaisePropertyChanged("ContactID_Visible")
            PropertyModified(Of Boolean)("ContactID_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' IsNot Nothing on a Guid? is true only when it holds a value, so in List view
                    ' an empty contact, or a missing model, hides the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (ContactID IsNot Nothing) Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ContactID")
            If Result = "" Then Result = "Enter ContactID"
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' A user-formatted string wins. Otherwise a null date gives an empty string, and a set date is
    ''' written as a two-digit day, the UI culture's abbreviated month name and a two-digit year,
    ''' joined by hyphens, so day 7 renders as 07.
    ''' </summary>
    Public ReadOnly Property CustomerDisputed_Formatted As String
        Get
            Dim Result As String = ""
            ' Read before the override check, so the CustomerDisputed getter runs even when
            ' UserGetFormattedValue supplies the text.
            Dim value As Date? = CustomerDisputed
            If UserGetFormattedValue("CustomerDisputed", Result) Then Return Result

            If Not value Is Nothing Then
                ' CurrentUICulture rather than CurrentCulture chooses the month abbreviation, so
                ' the text follows the user's display language.
                Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", value)
            End If

            Return Result
        End Get
    End Property
    ''' <summary>
    ''' A nullable date; Nothing means no date is set, which drives CustomerDisputed_IsChecked, the
    ''' empty formatted text and List-mode visibility.
    ''' </summary>
    <VSEditor("tblDiary", "CustomerDisputed")>
    Public Property CustomerDisputed As Date?
        Get
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            ' Returns the model's nullable value as it is, with Nothing when it has none.
            Return If(ItemModel.CustomerDisputed.HasValue,
                      ItemModel.CustomerDisputed,
                      Nothing)
        End Get

        Set(ByVal value As Date?)
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date? = ItemModel.CustomerDisputed
            ' Nothing is allowed here and clears the date, which is how unchecking
            ' CustomerDisputed_IsChecked takes effect.
            If ChangePropertyValue(ItemModel.CustomerDisputed, value, "CustomerDisputed") Then
                RaisePropertyChanged("CustomerDisputed")
                ' The formatted text and List-mode visibility are both derived from this value, so
                ' they are re-raised with it.
                RaisePropertyChanged("CustomerDisputed_Formatted")
                RaisePropertyChanged("CustomerDisputed_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("CustomerDisputed", OldValue, True)

        End Set
    End Property
    Public ReadOnly Property CustomerDisputed_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("CustomerDisputed", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
        End Get
    End Property
    ''' <summary>
    ''' Checked simply means CustomerDisputed currently holds a date.
    ''' </summary>
    Public Overloads Property CustomerDisputed_IsChecked As Boolean
        Get
            Return (CustomerDisputed.HasValue)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (CustomerDisputed.HasValue)
            Dim val As Date? = CustomerDisputed
            ' Checking assigns today's date at midnight from Date.Now.Date and replaces any
            ' existing date, even if the box was already checked. Unchecking clears it. Both paths
            ' go through the CustomerDisputed setter, which updates the model and raises its own
            ' notifications.
            If Not value Then
                val = Nothing : CustomerDisputed = val
            Else
                CustomerDisputed = Date.Now.Date
            End If

            ' Raised here whether or not the date actually changed, followed by a separate Boolean
            ' PropertyModified entry.
            RaisePropertyChanged("CustomerDisputed_IsChecked")
            RaisePropertyChanged("CustomerDisputed_Visible")
            PropertyModified(Of Boolean)("CustomerDisputed_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property CustomerDisputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' In List view the field appears only when a date is set; in every other view
                    ' mode ReadOnlyContainer shows it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (CustomerDisputed IsNot Nothing)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CustomerDisputed_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("CustomerDisputed")
            If Result = "" Then Result = "Enter CustomerDisputed"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows 1000 characters, ten times the other text fields, but the setter keeps
    ''' the same Nothing-ignoring pattern.
    ''' </summary>
    <VSEditor("tblDiary",
      "CustomerDisputedReason", MaxLength:=1000)>
    Public Property CustomerDisputedReason As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerDisputedReason Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CustomerDisputedReason
        End Get

        Set(ByVal value As String)
            ' Nothing leaves the reason untouched, while an empty string is stored and blanks it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.CustomerDisputedReason
            If ChangePropertyValue(ItemModel.CustomerDisputedReason, value, "CustomerDisputedReason") Then
                RaisePropertyChanged("CustomerDisputedReason")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("CustomerDisputedReason", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property CustomerDisputedReason_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("CustomerDisputedReason", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
        End Get
    End Property
    Public ReadOnly Property CustomerDisputedReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputedReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' A blank reason, or no model, hides the field in List view only.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (CustomerDisputedReason <> "") Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CustomerDisputedReason_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("CustomerDisputedReason")
            If Result = "" Then Result = "Enter CustomerDisputedReason"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The text is stored as given; this class does not check its format.
    ''' </summary>
    <VSEditor("tblContact",
      "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Email
        End Get

        Set(ByVal value As String)
            ' As with the other text fields, a Nothing from the binding is dropped before the
            ' model is touched.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.Email
            If ChangePropertyValue(ItemModel.Email, value, "Email") Then
                RaisePropertyChanged("Email")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("Email", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Email_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Email", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' In List view the field is hidden when the email is blank or no model is
                    ' present.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (Email <> "") Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Email")
            If Result = "" Then Result = "Enter Email"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits this column to 30 characters, a rule this property does not check
    ''' itself.
    ''' </summary>
    <VSEditor("tblContact",
      "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get

        Set(ByVal value As String)
            ' Nothing is ignored here, so clearing the name requires an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                RaisePropertyChanged("FirstName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("FirstName", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("FirstName", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' The same blank-hides-in-List rule as the other text fields applies.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (FirstName <> "") Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("FirstName")
            If Result = "" Then Result = "Enter FirstName"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits this column to 30 characters, mirroring FirstName.
    ''' </summary>
    <VSEditor("tblContact",
      "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get

        Set(ByVal value As String)
            ' Nothing is dropped, but an empty string reaches the model.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                RaisePropertyChanged("LastName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("LastName", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property LastName_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LastName", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (LastName <> "") Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("LastName")
            If Result = "" Then Result = "Enter LastName"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' There is no empty case here, because StartDateTime is a non-nullable Date. Without a model
    ''' the getter returns the default Date, and that value is formatted too unless
    ''' UserGetFormattedValue supplies text first.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim Result As String = ""
            Dim value As Date? = StartDateTime
            If UserGetFormattedValue("StartDateTime", Result) Then Return Result

            Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", value)


            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Exposed as Date although the model holds a nullable value. Both the getter and the setter's
    ''' OldValue use .Value, so they need the model's StartDateTime to be set; on an empty Nullable,
    ''' .Value throws InvalidOperationException.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As Date
        Get
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing here converts to the default Date value, which the List-mode visibility
            ' check below compares against.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.StartDateTime.Value
        End Get

        Set(ByVal value As Date)
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date = ItemModel.StartDateTime.Value
            ' The explicit Of Date? makes ChangePropertyValue work on the model's nullable field,
            ' with the incoming Date widened to Date?.
            If ChangePropertyValue(Of Date?)(ItemModel.StartDateTime, value, "StartDateTime") Then
                RaisePropertyChanged("StartDateTime")
                RaisePropertyChanged("StartDateTime_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Logged as Date, the type of this property, rather than the model's Date?.
            PropertyModified(Of Date)("StartDateTime", OldValue, True)

        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("StartDateTime", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' Compared against the default Date, so in List view the field is hidden
                    ' whenever no model is present.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (StartDateTime <> Nothing) Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("StartDateTime")
            If Result = "" Then Result = "Enter StartDateTime"
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' A plain Guid with no value guard in the setter; any Guid, including the default, is written
    ''' to the model.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherDiaryID")>
    Public Property TeacherDiaryID As Guid
        Get
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherDiaryID
        End Get

        Set(ByVal value As Guid)
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is read before the change so PropertyModified can log it after the
            ' flags are set.
            Dim OldValue As Guid = ItemModel.TeacherDiaryID
            If ChangePropertyValue(ItemModel.TeacherDiaryID, value, "TeacherDiaryID") Then
                RaisePropertyChanged("TeacherDiaryID")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("TeacherDiaryID", OldValue, True)

        End Set
    End Property
    Public ReadOnly Property TeacherDiaryID_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherDiaryID", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("TeacherDiaryID", "Teacher Diary ID")
        End Get
    End Property
    Public ReadOnly Property TeacherDiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherDiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' ReadOnlyContainer shows the ID in every view mode, without the value check
                    ' that the text and date fields apply in List view.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherDiaryID_ToolTip As String
        Get
            ' The DiaryID key is used for both the override and the default prompt, so it shares
            ' its text with VenueDiaryID_ToolTip.
            Dim Result As String = UserDefinedToolTip("DiaryID")
            If Result = "" Then Result = "Enter DiaryID"
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' Same shape as TeacherDiaryID: a non-nullable Guid written through without a guard.
    ''' </summary>
    <VSEditor("tblDiary", "VenueDiaryID")>
    Public Property VenueDiaryID As Guid
        Get
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VenueDiaryID
        End Get

        Set(ByVal value As Guid)
            'KEEP THE IF bla else NOTHING structure, because the VM is referred to in the designer.
            If ItemModel Is Nothing Then Exit Property
            ' Captured first so the logged old value is the one before ChangePropertyValue ran.
            Dim OldValue As Guid = ItemModel.VenueDiaryID
            If ChangePropertyValue(ItemModel.VenueDiaryID, value, "VenueDiaryID") Then
                RaisePropertyChanged("VenueDiaryID")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("VenueDiaryID", OldValue, True)

        End Set
    End Property
    Public ReadOnly Property VenueDiaryID_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VenueDiaryID", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("VenueDiaryID", "Venue Diary ID")
        End Get
    End Property
    Public ReadOnly Property VenueDiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueDiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' Always shown under ReadOnlyContainer, whatever the view mode.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VenueDiaryID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DiaryID")
            If Result = "" Then Result = "Enter DiaryID"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute maps the field to a contact column of up to 100 characters.
    ''' </summary>
    <VSEditor("tblContact",
      "VenueName", MaxLength:=100)>
    Public Property VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VenueName
        End Get

        Set(ByVal value As String)
            ' A Nothing value leaves the venue name unchanged; an empty string clears it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.VenueName
            If ChangePropertyValue(ItemModel.VenueName, value, "VenueName") Then
                RaisePropertyChanged("VenueName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("VenueName", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property VenueName_Label As String

        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VenueName", Result) Then Return Result

            Return XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
        End Get
    End Property
    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyContainer
                    ' In List view a blank venue name, or no model, hides the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return (VenueName <> "") Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VenueName_ToolTip As String
        Get
            ' The override and the default prompt are read under the ContactName key, not under
            ' VenueName.
            Dim Result As String = UserDefinedToolTip("ContactName")
            If Result = "" Then Result = "Enter ContactName"
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' Delegates to the parent collection and returns Nothing when the item has no parent
    ''' collection, so callers must allow for Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, giving Nothing rather than an exception for an
    ''' item without a collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region


End Class
