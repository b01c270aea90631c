' Wraps one note-of-interest record for data binding: each field is exposed with a value, a
' formatted string, a label, a visibility flag and a tooltip, and the contact and area lookups are
' exposed the same way. Values are read from the loaded model when there is one, and otherwise
' from the lookup row held in LKViewModel. Every setter writes into the model, raises change
' notifications, and flags this item, the model and any attached parent collection as modified.
' The async methods fetch the record through NoteOfInterestProxy, save it through the same proxy,
' and then push a copy or a delete to the sync target. The area lookup list is loaded at most once
' and is taken from the parent collection whenever one exists.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class NoteOfInterestViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Local store for the area lookup list. The NoteOfInterestAreaLK getter reads it only when
    ''' this item has no parent collection, for example after LoadLookupsAsync runs on a standalone
    ''' item fetched through GetItemAsync.
    ''' </summary>
    Private m_NoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_NoteOfInterestArea_NoteOfInterestAreaLK As LKNoteOfInterestAreaViewModel
#Region "Constructors"
    ''' <summary>
    ''' Builds an item either for a collection or on its own. ItemModel may be Nothing, in which
    ''' case every field getter falls back to the lookup row passed as LKViewModel. ComplexViewModel
    ''' is stored but not read anywhere in this class. The caller decides whether the new item joins
    ''' the parent's VmList through Attach.
    ''' </summary>
    Sub New(
            ParentCollection As NoteOfInterestViewModelCollection,
            Attach As Boolean,
            ItemModel As IBaseModel,
            Optional LKViewModel As ILKBaseViewModel = Nothing,
            Optional ComplexViewModel As Boolean = False)

        ' This is assigned first because the ParentCollection property reads ParentListCollection,
        ' and the Attach step below goes through that property.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when the item is built without a
        ' collection, so a standalone item has no parent view model rather than failing here.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached is stored before the list is touched, and every setter in this class checks it
        ' before it marks the parent collection as modified. An item built with Attach False never
        ' flags its collection, even if it sits in one.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached items register themselves in the parent's VmList. Building the same model
        ' twice with Attach True adds two separate entries, because this line performs no check
        ' for duplicates.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "NoteOfInterests"

        ' Initialisation runs last, so the parent, the model, the lookup row and the flags set
        ' above are already in place when the base initialisation reads them.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a new, empty note-of-interest lookup that wraps a fresh
    ''' LKNoteOfInterestModel. After this runs, the lookup fallback in the getters reads from that
    ''' blank row and no longer from any lookup passed to the constructor.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lkTemp = New LKNoteOfInterestViewModel()
        lkTemp.LKNoteOfInterestModel = New LKNoteOfInterestModel
        LKViewModel = lkTemp
    End Sub

#End Region

#Region "Overrides"

#Region "Properties"
    ''' <summary>
    ''' A typed view of the base ParentListCollection. It is Nothing for a standalone item, which is
    ''' why RootViewModel, the NoteOfInterestAreaLK getter and GetItemAsync test it before use.
    ''' </summary>
    Public ReadOnly Property ParentCollection As NoteOfInterestViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Narrows the base ItemModelBase to NoteOfInterestModel. Setting it replaces the model
    ''' outright and raises no notifications, so bound fields keep their old display until something
    ''' refreshes them, as GetItemAsync does through its load hooks.
    ''' </summary>
    Public Overloads Property ItemModel As NoteOfInterestModel
        Get
            Return ItemModelBase
        End Get
        Set(value As NoteOfInterestModel)
            ItemModelBase = value
        End Set
    End Property 'ItemModel

#Region "Properties Closed"
    ''' <summary>
    ''' Gives a user formatting hook the first chance to produce the text. Otherwise a set date is
    ''' formatted as a two-digit day, a month abbreviation taken from the current UI culture and a
    ''' two-digit year. When there is no date, the result is the empty string that sValue started
    ''' with.
    ''' </summary>
    Public ReadOnly Property Closed_Formatted As String
        Get
            Dim sValue As String = ""
            ' UserGetFormattedValue fills sValue through its by-reference argument and returns
            ' True when it supplied text. Only then is that text used. A False result leaves
            ' sValue as "" for the fallback below.
            If UserGetFormattedValue("Closed", sValue) Then Return sValue
            If Closed.HasValue Then
                ' The culture is CurrentUICulture rather than CurrentCulture, so the month
                ' abbreviation follows the interface language, and the same pattern is used for
                ' every date field in this class.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Closed)
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable close date. The checkbox wrapper Closed_IsChecked sets it to today's date or
    ''' clears it. In View mode, the visibility rule hides the field while it is empty.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "Closed")> Public Property Closed() As Date?
        Get
            ' In design mode a fixed sample date is returned, and neither the model nor the lookup
            ' row is consulted. The same early return appears in every getter of this class that
            ' has a design-mode value.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Source precedence for every field: the loaded model wins, then the lookup row, then
            ' Nothing. An item that has only a lookup row therefore shows lookup values but cannot
            ' be edited, because each setter returns early without a model.
            If ItemModel IsNot Nothing Then
                If ItemModel.Closed Is Nothing Then Return Nothing
                Return ItemModel.Closed
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                ' The lookup row is read by column name through GetValue(Of Date?). The name
                ' passed here must match the column name the lookup exposes, or the fallback will
                ' not find the value.
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Date?)("Closed")
            End If
            Return Nothing
        End Get 'Closed_Get
        Set(ByVal value As Date?)
            ' With no model there is nowhere to write, so the assignment is dropped silently. It
            ' raises no notification and sets no modified flag.
            If ItemModel Is Nothing Then Return
            ' The previous value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives the value as it was before this assignment.
            Dim OldValue = ItemModel.Closed

            ' ChangePropertyValue is given the model property, the new value and the property
            ' name. The notifications below fire only when it returns True, which is why
            ' re-entering the same date does not refresh the bindings.
            If ChangePropertyValue(ItemModel.Closed, value, "Closed") Then
                RaisePropertyChanged("Closed")
                RaisePropertyChanged("Closed_Formatted")
                ' Closed_Visible is re-raised because in View mode it depends on whether Closed
                ' has a value. Clearing the date can therefore hide the field at once.
                RaisePropertyChanged("Closed_Visible")
            End If
            ' These three lines run whether or not the value changed, so assigning an identical
            ' value still marks the model, the item and any attached parent collection as
            ' modified.
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            ' The after-change hook is called for every assignment that reached this point,
            ' including ones that did not change the value, and it is passed the old value
            ' captured above.
            PropertyModified("Closed", OldValue, True)
        End Set 'Closed_Set
    End Property 'Closed
    ''' <summary>
    ''' A label from user code takes precedence. Otherwise the language table is asked for the key
    ''' "Closed", with the given English text as the fallback when there is no translation.
    ''' </summary>
    ReadOnly Property Closed_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("Closed", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Closed", "Closed")
        End Get
    End Property 'Closed_Label
    ''' <summary>
    ''' A checkbox view over the nullable date: checked means Closed has a value. It has no backing
    ''' field of its own, so its state is always derived from Closed.
    ''' </summary>
    Public Property Closed_IsChecked As Boolean
        Set(value As Boolean)
            Dim existingValue As Boolean = Closed.HasValue
            ' Checking the box stamps today's date, with the time part removed by Now.Date, and
            ' unchecking it clears the date. Checking a box that is already checked overwrites an
            ' existing close date with today's date.
            Closed = If(value, CType(Now.Date, Date?), Nothing)
            RaisePropertyChanged("Closed_IsChecked")
            RaisePropertyChanged("Closed_Visible")
            ' The old checkbox state is passed as a Boolean, separately from the PropertyModified
            ' call that the Closed setter has already made for the date itself.
            PropertyModified("Closed_IsChecked", existingValue, True)
        End Set
        Get
            Return Closed.HasValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided by user code first. The default rule hides the field only in View mode
    ''' when there is no close date. In Add and Edit modes the empty field stays visible so that it
    ''' can be filled in.
    ''' </summary>
    ReadOnly Property Closed_Visible As Boolean
        Get
            ' UserCodeCheckVisibility returns Hide, Show or Notspecified. Any other value falls
            ' through to the final Return False.
            Select Case UserCodeCheckVisibility("Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode hides empty values. For example, a record with no close date
                    ' shows the field in Edit mode but not in View mode.
                    If ViewMode = ViewModeEnum.View Then
                        If Not Closed.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip is used when it is not empty. Otherwise the text comes from the
    ''' language key "Closed_ToolTip". Because VB string comparison treats Nothing as equal to "", a
    ''' Nothing result also falls back to the language text.
    ''' </summary>
    Public ReadOnly Property Closed_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("Closed")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("Closed_ToolTip", "Enter Closed")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties ContactID"
    ''' <summary>
    ''' The contact this note belongs to. Setting it also raises a notification for the contact
    ''' lookup member, so bound contact details can refresh, and it follows the same dirty-marking
    ''' as every other setter.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Guid)("ContactID")
            End If
            Return Nothing
        End Get 'ContactID_Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ContactID

            If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
                ' The second notification uses the name ContactID_ContactIDLK. Bindings refresh
                ' only for properties whose names match this string exactly.
                RaisePropertyChanged("ContactID_ContactIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("ContactID", OldValue, True)
        End Set 'ContactID_Set
    End Property 'ContactID
    ''' <summary>
    ''' The label's language key is the bare column name "ContactID", while the user hook is queried
    ''' with the same name, so a user override and the translation both apply to this field alone.
    ''' </summary>
    ReadOnly Property ContactID_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
        End Get
    End Property 'ContactID_Label
    ''' <summary>
    ''' Under Notspecified, every branch of the inner Select and the line after it return True. The
    ''' field is therefore shown in every view mode unless user code hides it, even when its value
    ''' is empty.
    ''' </summary>
    ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("ContactID")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties DateOfInterest"
    ''' <summary>
    ''' Unlike the nullable dates, this always formats the value. An unset DateOfInterest, which is
    ''' Date.MinValue, is formatted as a real date rather than as an empty string.
    ''' </summary>
    Public ReadOnly Property DateOfInterest_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("DateOfInterest", sValue) Then Return sValue
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateOfInterest)
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable date, so it can be changed but never cleared. It has no checkbox wrapper and
    ''' no visibility notification in its setter, unlike the nullable dates.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "DateOfInterest")>
    Public Property DateOfInterest As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.DateOfInterest
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Date)("DateOfInterest")
            End If
            ' Returning Nothing from a Date property yields Date.MinValue in VB. The visibility
            ' rule below treats that value as "no date".
            Return Nothing
        End Get 'DateOfInterest_Get
        Set(ByVal value As Date)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.DateOfInterest

            If ChangePropertyValue(ItemModel.DateOfInterest, value, "DateOfInterest") Then
                RaisePropertyChanged("DateOfInterest")
                ' DateOfInterest_Visible is not re-raised here, because in View mode, where its
                ' rule depends on the value, the setter is not expected to run from the UI.
                RaisePropertyChanged("DateOfInterest_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("DateOfInterest", OldValue, True)
        End Set 'DateOfInterest_Set
    End Property 'DateOfInterest
    ReadOnly Property DateOfInterest_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("DateOfInterest", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("DateOfInterest", "Date Of Interest")
        End Get
    End Property 'DateOfInterest_Label
    ''' <summary>
    ''' Because the value is not nullable, emptiness is tested against Date.MinValue, which is what
    ''' both the model default and the Nothing fallback in the getter produce.
    ''' </summary>
    ReadOnly Property DateOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If DateOfInterest = Date.MinValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DateOfInterest_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("DateOfInterest")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("DateOfInterest_ToolTip", "Enter Date Of Interest")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties LastAcknowledged"
    ''' <summary>
    ''' This follows the same pattern as Closed_Formatted: user text first, then the UI-culture
    ''' short date, then "" when LastAcknowledged has no value.
    ''' </summary>
    Public ReadOnly Property LastAcknowledged_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("LastAcknowledged", sValue) Then Return sValue
            If LastAcknowledged.HasValue Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastAcknowledged)
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable acknowledgement date with the same read, write, notify and dirty-marking rules as
    ''' Closed, and its own checkbox wrapper.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "LastAcknowledged")> Public Property LastAcknowledged() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                If ItemModel.LastAcknowledged Is Nothing Then Return Nothing
                Return ItemModel.LastAcknowledged
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Date?)("LastAcknowledged")
            End If
            Return Nothing
        End Get 'LastAcknowledged_Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.LastAcknowledged

            If ChangePropertyValue(ItemModel.LastAcknowledged, value, "LastAcknowledged") Then
                RaisePropertyChanged("LastAcknowledged")
                RaisePropertyChanged("LastAcknowledged_Formatted")
                ' Visibility is re-raised because in View mode the visibility rule hides an empty
                ' LastAcknowledged.
                RaisePropertyChanged("LastAcknowledged_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("LastAcknowledged", OldValue, True)
        End Set 'LastAcknowledged_Set
    End Property 'LastAcknowledged
    ReadOnly Property LastAcknowledged_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("LastAcknowledged", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("LastAcknowledged", "Last Acknowledged")
        End Get
    End Property 'LastAcknowledged_Label
    ''' <summary>
    ''' Checking the box sets LastAcknowledged to today's date without a time, and unchecking it
    ''' clears the date. The value change itself goes through the LastAcknowledged setter, which
    ''' marks the item as modified.
    ''' </summary>
    Public Property LastAcknowledged_IsChecked As Boolean
        Set(value As Boolean)
            Dim existingValue As Boolean = LastAcknowledged.HasValue
            LastAcknowledged = If(value, CType(Now.Date, Date?), Nothing)
            RaisePropertyChanged("LastAcknowledged_IsChecked")
            RaisePropertyChanged("LastAcknowledged_Visible")
            PropertyModified("LastAcknowledged_IsChecked", existingValue, True)
        End Set
        Get
            Return LastAcknowledged.HasValue
        End Get
    End Property
    ''' <summary>
    ''' In View mode the field is hidden while there is no acknowledgement date. Every other mode
    ''' shows it unless user code decides otherwise.
    ''' </summary>
    ReadOnly Property LastAcknowledged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastAcknowledged")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not LastAcknowledged.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LastAcknowledged_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("LastAcknowledged")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("LastAcknowledged_ToolTip", "Enter Last Acknowledged")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties NextAcknowledgmentDue"
    ''' <summary>
    ''' Formatted like the other nullable dates. With no due date the result is the empty string,
    ''' and a user formatting hook can replace the text completely.
    ''' </summary>
    Public ReadOnly Property NextAcknowledgmentDue_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("NextAcknowledgmentDue", sValue) Then Return sValue
            If NextAcknowledgmentDue.HasValue Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NextAcknowledgmentDue)
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable due date, stored only on the model. Nothing in this class derives it from
    ''' LastAcknowledged, so the two dates are independent unless other code links them.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "NextAcknowledgmentDue")> Public Property NextAcknowledgmentDue() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                If ItemModel.NextAcknowledgmentDue Is Nothing Then Return Nothing
                Return ItemModel.NextAcknowledgmentDue
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Date?)("NextAcknowledgmentDue")
            End If
            Return Nothing
        End Get 'NextAcknowledgmentDue_Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.NextAcknowledgmentDue

            If ChangePropertyValue(ItemModel.NextAcknowledgmentDue, value, "NextAcknowledgmentDue") Then
                RaisePropertyChanged("NextAcknowledgmentDue")
                RaisePropertyChanged("NextAcknowledgmentDue_Formatted")
                RaisePropertyChanged("NextAcknowledgmentDue_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("NextAcknowledgmentDue", OldValue, True)
        End Set 'NextAcknowledgmentDue_Set
    End Property 'NextAcknowledgmentDue
    ReadOnly Property NextAcknowledgmentDue_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NextAcknowledgmentDue", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("NextAcknowledgmentDue", "Next Acknowledgment Due")
        End Get
    End Property 'NextAcknowledgmentDue_Label
    ''' <summary>
    ''' Checking the box sets the due date to today rather than to any later date, and unchecking it
    ''' clears the date. Any other due date has to be assigned to NextAcknowledgmentDue directly.
    ''' </summary>
    Public Property NextAcknowledgmentDue_IsChecked As Boolean
        Set(value As Boolean)
            Dim existingValue As Boolean = NextAcknowledgmentDue.HasValue
            NextAcknowledgmentDue = If(value, CType(Now.Date, Date?), Nothing)
            RaisePropertyChanged("NextAcknowledgmentDue_IsChecked")
            RaisePropertyChanged("NextAcknowledgmentDue_Visible")
            PropertyModified("NextAcknowledgmentDue_IsChecked", existingValue, True)
        End Set
        Get
            Return NextAcknowledgmentDue.HasValue
        End Get
    End Property
    ReadOnly Property NextAcknowledgmentDue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NextAcknowledgmentDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not NextAcknowledgmentDue.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property NextAcknowledgmentDue_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("NextAcknowledgmentDue")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("NextAcknowledgmentDue_ToolTip", "Enter Next Acknowledgment Due")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties NoteOfInterest"
    ''' <summary>
    ''' The record's own key. GetItemAsync without an explicit ID fetches by this value, and
    ''' UpdateLKDataAsync uses it for both the sync copy and the sync delete.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "NoteOfInterest")>
    Public Property NoteOfInterest As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterest
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                ' The lookup fallback reads the column "ID" rather than "NoteOfInterest". An item
                ' built only from a lookup row can therefore be fetched through GetItemAsync,
                ' because this yields the key that the fetch needs.
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get 'NoteOfInterest_Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.NoteOfInterest

            ' Changing the key goes through the same dirty-marking as the other fields, and no
            ' related lookup notification is raised for it.
            If ChangePropertyValue(ItemModel.NoteOfInterest, value, "NoteOfInterest") Then
                RaisePropertyChanged("NoteOfInterest")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("NoteOfInterest", OldValue, True)
        End Set 'NoteOfInterest_Set
    End Property 'NoteOfInterest
    ReadOnly Property NoteOfInterest_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterest", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("NoteOfInterest", "Note Of Interest")
        End Get
    End Property 'NoteOfInterest_Label
    ''' <summary>
    ''' Like ContactID_Visible, the key is shown in every view mode unless user code hides it,
    ''' because every Notspecified branch returns True.
    ''' </summary>
    ReadOnly Property NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property NoteOfInterest_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("NoteOfInterest")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("NoteOfInterest_ToolTip", "Enter Note Of Interest")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties NoteOfInterestArea"
    ''' <summary>
    ''' The area this note falls under. Its choices come from AvailableNoteOfInterestAreaLK, and the
    ''' area's details are read through the area lookup members further down.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "NoteOfInterestArea")>
    Public Property NoteOfInterestArea As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestArea
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                Return Me.LKNoteOfInterestViewModel.GetValue(Of Guid)("NoteOfInterestArea")
            End If
            Return Nothing
        End Get 'NoteOfInterestArea_Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.NoteOfInterestArea

            If ChangePropertyValue(ItemModel.NoteOfInterestArea, value, "NoteOfInterestArea") Then
                RaisePropertyChanged("NoteOfInterestArea")
                ' The related lookup member is re-raised by name, so the area description fields
                ' bound to it can refresh after the key changes.
                RaisePropertyChanged("NoteOfInterestArea_NoteOfInterestAreaLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("NoteOfInterestArea", OldValue, True)
        End Set 'NoteOfInterestArea_Set
    End Property 'NoteOfInterestArea
    ReadOnly Property NoteOfInterestArea_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property 'NoteOfInterestArea_Label
    ReadOnly Property NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property NoteOfInterestArea_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("NoteOfInterestArea")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("NoteOfInterestArea_ToolTip", "Enter Note Of Interest Area")
            Return sValue
        End Get
    End Property

#End Region
#Region "Properties TortenixFormXML"
    ''' <summary>
    ''' The user formatting hook runs first. Otherwise the raw XML is passed through
    ''' CoreFunctions.FormatXMLContent, and the stored value is left untouched.
    ''' </summary>
    Public ReadOnly Property TortenixFormXML_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("TortenixFormXML", sValue) Then Return sValue
            Return CoreFunctions.FormatXMLContent(TortenixFormXML)
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is editor metadata. This setter does not trim or reject longer
    ''' text itself.
    ''' </summary>
    <VSEditor("tblNoteOfInterest", "TortenixFormXML", MaxLength:=10000)>
    Public Property TortenixFormXML() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormXML Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.TortenixFormXML
            ElseIf Me.LKNoteOfInterestViewModel IsNot Nothing Then
                Return Me.LKNoteOfInterestViewModel.GetValue(Of String)("TortenixFormXML")
            End If
            Return Nothing
        End Get 'TortenixFormXML_Get
        Set(ByVal value As String)
            ' A Nothing value is discarded before the model is checked, so this field can be set
            ' to an empty string but never cleared to Nothing through this property, and the
            ' discarded assignment marks nothing as modified.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.TortenixFormXML

            If ChangePropertyValue(ItemModel.TortenixFormXML, value, "TortenixFormXML") Then
                RaisePropertyChanged("TortenixFormXML")
                RaisePropertyChanged("TortenixFormXML_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("TortenixFormXML", OldValue, True)
        End Set 'TortenixFormXML_Set
    End Property 'TortenixFormXML
    ReadOnly Property TortenixFormXML_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("TortenixFormXML", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
        End Get
    End Property 'TortenixFormXML_Label
    ReadOnly Property TortenixFormXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's = "" comparison is True for Nothing as well as for an empty string,
                        ' so in View mode the field is hidden both when no XML is stored and when
                        ' it is blank.
                        If TortenixFormXML = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TortenixFormXML_ToolTip As String
        Get
            Dim sValue = UserDefinedToolTip("TortenixFormXML")
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString("TortenixFormXML_ToolTip", "Enter Tortenix Form XML")
            Return sValue
        End Get
    End Property

#End Region

#End Region


#Region "Related LK Items"
    ''' <summary>
    ''' A typed view of the base LKViewModel. It is the second source for every field getter, after
    ''' ItemModel, and is Nothing when no lookup row was supplied.
    ''' </summary>
    Public ReadOnly Property LKNoteOfInterestViewModel As LKNoteOfInterestViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' The root is always taken from the parent collection. A standalone item reports Nothing, so
    ''' callers must handle a missing root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#Region "Properties NoteOfInterestAreaLK"
    ''' <summary>
    ''' The area choices. When there is a parent collection its list is returned, so every item in
    ''' that collection shares one list. Only a standalone item uses its own stored list.
    ''' </summary>
    Public Property NoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.NoteOfInterestAreaLK
            End If
            Return m_NoteOfInterestAreaLK
        End Get 'NoteOfInterestAreaLK_Get
        Set(ByVal value As List(Of LKNoteOfInterestAreaViewModel))
            ' The setter always writes the local field, even when a parent collection exists. In
            ' that case the getter keeps returning the parent's list. The "" name passed to
            ' ChangePropertyValue is followed by an explicit notification for NoteOfInterestArea.
            If ChangePropertyValue(m_NoteOfInterestAreaLK, value, "") Then
                RaisePropertyChanged("NoteOfInterestArea")
            End If
        End Set 'NoteOfInterestAreaLK_Set
    End Property 'NoteOfInterestAreaLK

    ''' <summary>
    ''' GetAvailableLK is tried first, and any list it returns is copied with ToList. Otherwise the
    ''' full area list is filtered through FilterLookup. The result is Nothing only when both
    ''' sources are Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableNoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
        Get
            Dim AvailableLKItemList As IEnumerable(Of LKNoteOfInterestAreaViewModel) = GetAvailableLK(Of LKNoteOfInterestAreaViewModel)()
            If AvailableLKItemList IsNot Nothing Then
                Return AvailableLKItemList.ToList
            ElseIf NoteOfInterestAreaLK IsNot Nothing Then
                ' FilterLookup is given the field name "NoteOfInterestArea" along with the full
                ' list, so that the filtering can be tied to this field.
                Return FilterLookup("NoteOfInterestArea", NoteOfInterestAreaLK)
            End If
            Return Nothing
        End Get 'AvailableLK_Get
    End Property
#End Region
#Region "Properties ContactID_ContactLK"
    ''' <summary>
    ''' A read-only field taken from the linked contact through ContactID_ContactLK. The attribute
    ''' names the contact table column. As with the other contact fields, nothing in this class
    ''' writes it.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' The null-conditional returns Nothing when no contact lookup is loaded, so the name
            ' is simply absent rather than an error.
            Return ContactID_ContactLK?.ContactName
        End Get 'ContactID_ContactName_Get
    End Property 'ContactID_ContactName
    ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_ContactName", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property 'ContactID_ContactName_Label
    ''' <summary>
    ''' Hidden in View mode when the name is Nothing or empty, because = "" is True for both. This
    ''' is the rule used by all the string contact fields below.
    ''' </summary>
    ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_ContactName = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean from the contact lookup. In design mode it returns False, and otherwise it reads
    ''' Individual through the null-conditional.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.Individual
        End Get 'ContactID_Individual_Get
    End Property 'ContactID_Individual
    ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Individual", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property 'ContactID_Individual_Label
    ''' <summary>
    ''' A Boolean field has no empty state, so under Notspecified it is shown in every view mode,
    ''' whether its value is True or False.
    ''' </summary>
    ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's title. The attribute sets MaxLength to 10, and this read-only property does
    ''' not apply that limit itself.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return ContactID_ContactLK?.Title
        End Get 'ContactID_Title_Get
    End Property 'ContactID_Title
    ReadOnly Property ContactID_Title_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Title", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property 'ContactID_Title_Label
    ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden only in View mode when the title is Nothing or empty, and
                        ' otherwise shown.
                        If ContactID_Title = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's first name. It is read-only here, and the attribute's MaxLength of 30 is
    ''' metadata only.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return ContactID_ContactLK?.FirstName
        End Get 'ContactID_FirstName_Get
    End Property 'ContactID_FirstName
    ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_FirstName", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property 'ContactID_FirstName_Label
    ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_FirstName = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's middle name. It follows the same lookup, design-mode and visibility pattern as
    ''' the other string contact fields.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            Return ContactID_ContactLK?.MiddleName
        End Get 'ContactID_MiddleName_Get
    End Property 'ContactID_MiddleName
    ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_MiddleName", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
        End Get
    End Property 'ContactID_MiddleName_Label
    ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_MiddleName = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's last name. As with every contact field, a change to the contact lookup reaches
    ''' the binding only through a notification raised for that property name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return ContactID_ContactLK?.LastName
        End Get 'ContactID_LastName_Get
    End Property 'ContactID_LastName
    ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_LastName", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property 'ContactID_LastName_Label
    ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_LastName = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's known-as name. It is read-only, its design-mode text is a sample, and
    ''' otherwise it is read from the contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            Return ContactID_ContactLK?.KnownAs
        End Get 'ContactID_KnownAs_Get
    End Property 'ContactID_KnownAs
    ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_KnownAs", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
        End Get
    End Property 'ContactID_KnownAs_Label
    ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_KnownAs = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's email address. The attribute sets MaxLength to 100, and in View mode the field
    ''' is hidden when it is empty.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return ContactID_ContactLK?.Email
        End Get 'ContactID_Email_Get
    End Property 'ContactID_Email
    ReadOnly Property ContactID_Email_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Email", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property 'ContactID_Email_Label
    ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Email = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's work email address. It follows the same pattern as Email and is kept as a
    ''' separate column with its own visibility check.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return ContactID_ContactLK?.WorkEmail
        End Get 'ContactID_WorkEmail_Get
    End Property 'ContactID_WorkEmail
    ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_WorkEmail", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property 'ContactID_WorkEmail_Label
    ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_WorkEmail = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's website address. The attribute sets MaxLength to 256, the longest limit among
    ''' the contact fields in this class except Tags and Notes.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            Return ContactID_ContactLK?.WebSiteURL
        End Get 'ContactID_WebSiteURL_Get
    End Property 'ContactID_WebSiteURL
    ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_WebSiteURL", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
        End Get
    End Property 'ContactID_WebSiteURL_Label
    ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_WebSiteURL = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's first landline number. Its label, visibility and tooltip keys all use the
    ''' prefixed name ContactID_LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return ContactID_ContactLK?.LandLine1
        End Get 'ContactID_LandLine1_Get
    End Property 'ContactID_LandLine1
    ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_LandLine1", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property 'ContactID_LandLine1_Label
    ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_LandLine1 = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's second landline number, shown or hidden independently of the first.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            Return ContactID_ContactLK?.LandLine2
        End Get 'ContactID_LandLine2_Get
    End Property 'ContactID_LandLine2
    ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_LandLine2", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
        End Get
    End Property 'ContactID_LandLine2_Label
    ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_LandLine2 = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's first mobile number. It is read-only, with its value from the contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return ContactID_ContactLK?.Mobile1
        End Get 'ContactID_Mobile1_Get
    End Property 'ContactID_Mobile1
    ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Mobile1", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property 'ContactID_Mobile1_Label
    ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Mobile1 = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's second mobile number. In View mode it is hidden when it is Nothing or empty.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            Return ContactID_ContactLK?.Mobile2
        End Get 'ContactID_Mobile2_Get
    End Property 'ContactID_Mobile2
    ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Mobile2", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
        End Get
    End Property 'ContactID_Mobile2_Label
    ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Mobile2 = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The first address line. Besides its own visibility rule, Address_Visible also depends on it.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return ContactID_ContactLK?.AddressLine1
        End Get 'ContactID_AddressLine1_Get
    End Property 'ContactID_AddressLine1
    ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_AddressLine1", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property 'ContactID_AddressLine1_Label
    ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_AddressLine1 = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The second address line. Address_Visible ignores it, so a contact with only a second line
    ''' keeps the address heading hidden.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return ContactID_ContactLK?.AddressLine2
        End Get 'ContactID_AddressLine2_Get
    End Property 'ContactID_AddressLine2
    ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_AddressLine2", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property 'ContactID_AddressLine2_Label
    ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_AddressLine2 = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's town. It follows the same lookup and visibility pattern as the other string
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return ContactID_ContactLK?.Town
        End Get 'ContactID_Town_Get
    End Property 'ContactID_Town
    ReadOnly Property ContactID_Town_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Town", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property 'ContactID_Town_Label
    ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Town = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's county. It is read-only, with MaxLength 50 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return ContactID_ContactLK?.County
        End Get 'ContactID_County_Get
    End Property 'ContactID_County
    ReadOnly Property ContactID_County_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_County", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property 'ContactID_County_Label
    ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_County = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's post code. The attribute sets MaxLength to 10, and the field is hidden in View
    ''' mode when it is empty.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return ContactID_ContactLK?.PostCode
        End Get 'ContactID_PostCode_Get
    End Property 'ContactID_PostCode
    ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_PostCode", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property 'ContactID_PostCode_Label
    ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_PostCode = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's country code. The attribute sets MaxLength to 3. The value is shown as stored,
    ''' and no name lookup is done here.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return ContactID_ContactLK?.CountryCode
        End Get 'ContactID_CountryCode_Get
    End Property 'ContactID_CountryCode
    ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_CountryCode", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
        End Get
    End Property 'ContactID_CountryCode_Label
    ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_CountryCode = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable creation date from the contact lookup. In design mode it returns the fixed
    ''' sample date.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ContactID_ContactLK?.CreatedDate
        End Get 'ContactID_CreatedDate_Get
    End Property 'ContactID_CreatedDate

    ''' <summary>
    ''' It is always formatted, because the value cannot be Nothing. The same UI-culture short
    ''' pattern is used as for the note's own dates.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ContactID_CreatedDate", sValue) Then Return sValue
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
        End Get
    End Property
    ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_CreatedDate", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
        End Get
    End Property 'ContactID_CreatedDate_Label
    ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Date.MinValue is treated as "no date" in View mode, matching the check
                        ' on DateOfInterest.
                        If ContactID_CreatedDate = Date.MinValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable end date for the contact. When no contact lookup is loaded, the null-conditional
    ''' returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ContactID_ContactLK?.ActiveToDate
        End Get 'ContactID_ActiveToDate_Get
    End Property 'ContactID_ActiveToDate

    ''' <summary>
    ''' Returns "" when there is no end date. Otherwise the date is formatted with the UI-culture
    ''' short pattern, unless a user hook supplied the text first.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ContactID_ActiveToDate", sValue) Then Return sValue
            If ContactID_ActiveToDate.HasValue Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
            End If
            Return sValue
        End Get
    End Property
    ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_ActiveToDate", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
        End Get
    End Property 'ContactID_ActiveToDate_Label
    ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_ActiveToDate.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's category as an integer. Its display name comes from
    ''' ContactID_ContactCategory_Formatted, not from this property.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Return ContactID_ContactLK?.ContactCategory
        End Get 'ContactID_ContactCategory_Get
    End Property 'ContactID_ContactCategory

    ''' <summary>
    ''' The user formatting hook can replace the category text completely, including for values that
    ''' the Select below leaves unnamed.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ContactID_ContactCategory", sValue) Then Return sValue
            ' Only the exact values listed here are named. Any other value, including a sum of two
            ' listed values such as 3, returns "". Each listed value returns its own name.
            Select Case ContactID_ContactCategory
                ' The Case order does not matter, because each Case is an exact match. Each listed
                ' nonzero value is a distinct power of two.
                Case 0
                    Return "None"
                Case 1
                    Return "User"
                Case 1024
                    Return "XperiosTeacher"
                Case 128
                    Return "Prospect"
                Case 16
                    Return "Centre"
                Case 16384
                    Return "Repairer"
                Case 2
                    Return "Debtor"
                Case 256
                    Return "ParentGuardian"
                Case 32
                    Return "Teacher"
                Case 32768
                    Return "XperiosCustomer"
                Case 4
                    Return "Crediror"
                Case 512
                    Return "Pupil"
                Case 64
                    Return "Booker"
                Case 8
                    Return "School"
                Case 8192
                    Return "XperiosUser"
            End Select
            Return ""
        End Get
    End Property
    ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_ContactCategory", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property 'ContactID_ContactCategory_Label
    ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' The value 0 counts as empty, so in View mode a contact with category 0
                        ' hides the category field, even though Formatted would name that value
                        ' "None".
                        If ContactID_ContactCategory = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Visible
    ''' <summary>
    ''' The per-category visibility flags check no data and no view mode. Only user code can hide
    ''' one, and otherwise each returns True. This holds for every such flag down to XperiosUser.
    ''' </summary>
    ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_None_Visible

    ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_User_Visible
    ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_XperiosTeacher_Visible
    ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Prospect_Visible
    ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Centre_Visible
    ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Repairer_Visible
    ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Debtor_Visible
    ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_ParentGuardian_Visible
    ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Teacher_Visible
    ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_XperiosCustomer_Visible
    ''' <summary>
    ''' This flag is queried under the name ContactID_ContactCategory_Creditor. That is the name
    ''' user code must use to hide it, whatever the Formatted text shows.
    ''' </summary>
    ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Creditor_Visible
    ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Pupil_Visible
    ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_Booker_Visible
    ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_School_Visible
    ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property 'ContactID_ContactCategory_XperiosUser_Visible

    ''' <summary>
    ''' The contact's notes. The attribute sets MaxLength to 10000, and in View mode the field is
    ''' hidden when it is Nothing or empty.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return ContactID_ContactLK?.Notes
        End Get 'ContactID_Notes_Get
    End Property 'ContactID_Notes
    ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Notes", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property 'ContactID_Notes_Label
    ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Notes = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable identifier from the contact lookup. In View mode it is hidden when it has no
    ''' value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.ZendevioContactID
        End Get 'ContactID_ZendevioContactID_Get
    End Property 'ContactID_ZendevioContactID
    ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_ZendevioContactID", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property 'ContactID_ZendevioContactID_Label
    ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_ZendevioContactID.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable business type identifier. Only the raw value is returned, and no description is
    ''' looked up here.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.BusinessType
        End Get 'ContactID_BusinessType_Get
    End Property 'ContactID_BusinessType
    ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_BusinessType", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
        End Get
    End Property 'ContactID_BusinessType_Label
    ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_BusinessType.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single value from the contact lookup. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ContactID_ContactLK?.Longitude
        End Get 'ContactID_Longitude_Get
    End Property 'ContactID_Longitude
    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ContactID_Longitude", sValue) Then Return sValue
            ' This String.Format call is given no culture, so the decimal separator follows the
            ' current thread culture rather than the UI culture used by the date fields.
            Return String.Format("{0}", ContactID_Longitude)
        End Get
    End Property
    ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Longitude", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
        End Get
    End Property 'ContactID_Longitude_Label
    ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a value of exactly 0 counts as empty and hides the field.
                        ' The same test is applied to Latitude.
                        If ContactID_Longitude = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single value with the same design-mode sample and the same zero-means-empty rule as
    ''' Longitude.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ContactID_ContactLK?.Latitude
        End Get 'ContactID_Latitude_Get
    End Property 'ContactID_Latitude
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ContactID_Latitude", sValue) Then Return sValue
            Return String.Format("{0}", ContactID_Latitude)
        End Get
    End Property
    ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Latitude", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
        End Get
    End Property 'ContactID_Latitude_Label
    ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Latitude = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean from the contact lookup. Its visibility ignores the value, so it is shown in every
    ''' mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.BlockAllCommunication
        End Get 'ContactID_BlockAllCommunication_Get
    End Property 'ContactID_BlockAllCommunication
    ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_BlockAllCommunication", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property 'ContactID_BlockAllCommunication_Label
    ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact's tags as one string. The attribute sets MaxLength to 4000, and the string is
    ''' not split or parsed here.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return ContactID_ContactLK?.Tags
        End Get 'ContactID_Tags_Get
    End Property 'ContactID_Tags
    ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Tags", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property 'ContactID_Tags_Label
    ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Tags = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility flag exist for the contact's Archive. No value property is
    ''' exposed here.
    ''' </summary>
    ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_Archive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property 'ContactID_Archive_Label
    ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable date from the contact lookup. It is formatted and hidden exactly like
    ''' ActiveToDate.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ContactID_ContactLK?.AnonymisedDate
        End Get 'ContactID_AnonymisedDate_Get
    End Property 'ContactID_AnonymisedDate

    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ContactID_AnonymisedDate", sValue) Then Return sValue
            If ContactID_AnonymisedDate.HasValue Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
            End If
            Return sValue
        End Get
    End Property
    ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_AnonymisedDate", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property 'ContactID_AnonymisedDate_Label
    ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_AnonymisedDate.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names no table for this value, unlike the tblContact fields above. The value
    ''' itself is still read from the contact lookup.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.UserArchive
        End Get 'ContactID_UserArchive_Get
    End Property 'ContactID_UserArchive
    ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_UserArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
        End Get
    End Property 'ContactID_UserArchive_Label
    ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.DebtorArchive
        End Get 'ContactID_DebtorArchive_Get
    End Property 'ContactID_DebtorArchive
    ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_DebtorArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
        End Get
    End Property 'ContactID_DebtorArchive_Label
    ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.SchoolArchive
        End Get 'ContactID_SchoolArchive_Get
    End Property 'ContactID_SchoolArchive
    ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_SchoolArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
        End Get
    End Property 'ContactID_SchoolArchive_Label
    ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.CentreArchive
        End Get 'ContactID_CentreArchive_Get
    End Property 'ContactID_CentreArchive
    ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_CentreArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
        End Get
    End Property 'ContactID_CentreArchive_Label
    ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.TeacherArchive
        End Get 'ContactID_TeacherArchive_Get
    End Property 'ContactID_TeacherArchive
    ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_TeacherArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
        End Get
    End Property 'ContactID_TeacherArchive_Label
    ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.BookerArchive
        End Get 'ContactID_BookerArchive_Get
    End Property 'ContactID_BookerArchive
    ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_BookerArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
        End Get
    End Property 'ContactID_BookerArchive_Label
    ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.PupilArchive
        End Get 'ContactID_PupilArchive_Get
    End Property 'ContactID_PupilArchive
    ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_PupilArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
        End Get
    End Property 'ContactID_PupilArchive_Label
    ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.RepairerArchive
        End Get 'ContactID_RepairerArchive_Get
    End Property 'ContactID_RepairerArchive
    ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_RepairerArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
        End Get
    End Property 'ContactID_RepairerArchive_Label
    ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.CustomerArchive
        End Get 'ContactID_CustomerArchive_Get
    End Property 'ContactID_CustomerArchive
    ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_CustomerArchive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
        End Get
    End Property 'ContactID_CustomerArchive_Label
    ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The account number from the contact lookup. The attribute names no table and sets MaxLength
    ''' to 30.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return ContactID_ContactLK?.AccountNo
        End Get 'ContactID_AccountNo_Get
    End Property 'ContactID_AccountNo
    ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_AccountNo", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property 'ContactID_AccountNo_Label
    ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_AccountNo = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An Integer from the contact lookup. In design mode it returns 1.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ContactID_ContactLK?.CustomerNo
        End Get 'ContactID_CustomerNo_Get
    End Property 'ContactID_CustomerNo
    ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_CustomerNo", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
        End Get
    End Property 'ContactID_CustomerNo_Label
    ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A customer number of 0 counts as empty and hides the field in View mode.
                        If ContactID_CustomerNo = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblSchool for this value, and it is read through the same contact lookup
    ''' as the tblContact fields.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.SchoolArea
        End Get 'ContactID_SchoolArea_Get
    End Property 'ContactID_SchoolArea
    ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_SchoolArea", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
        End Get
    End Property 'ContactID_SchoolArea_Label
    ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_SchoolArea.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.CentreArea
        End Get 'ContactID_CentreArea_Get
    End Property 'ContactID_CentreArea
    ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_CentreArea", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
        End Get
    End Property 'ContactID_CentreArea_Label
    ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_CentreArea.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.TeacherArea
        End Get 'ContactID_TeacherArea_Get
    End Property 'ContactID_TeacherArea
    ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_TeacherArea", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
        End Get
    End Property 'ContactID_TeacherArea_Label
    ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_TeacherArea.HasValue Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The school name, read from the contact lookup. The attribute sets MaxLength to 100 and names
    ''' no table.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            Return ContactID_ContactLK?.SchoolName
        End Get 'ContactID_SchoolName_Get
    End Property 'ContactID_SchoolName
    ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("ContactID_SchoolName", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
        End Get
    End Property 'ContactID_SchoolName_Label
    ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_SchoolName = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Properties NoteOfInterestArea_NoteOfInterestAreaLK"
    ''' <summary>
    ''' The first of the area lookup fields, read through NoteOfInterestArea_NoteOfInterestAreaLK
    ''' with the null-conditional, so it is Nothing when no area lookup is loaded.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestDsc", MaxLength:=100)>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NoteOfInterestDsc Value)"
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.NoteOfInterestDsc
        End Get 'NoteOfInterestArea_NoteOfInterestDsc_Get
    End Property 'NoteOfInterestArea_NoteOfInterestDsc
    ReadOnly Property NoteOfInterestArea_NoteOfInterestDsc_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_NoteOfInterestDsc", sValue) Then Return sValue
            ' The language key is the bare column name, so the English fallback "Note Of Interest"
            ' is the same wording as the note's own NoteOfInterest label.
            Return XperiosLanguage.GetLanguageString("NoteOfInterestDsc", "Note Of Interest")
        End Get
    End Property 'NoteOfInterestArea_NoteOfInterestDsc_Label
    ReadOnly Property NoteOfInterestArea_NoteOfInterestDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_NoteOfInterestDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If NoteOfInterestArea_NoteOfInterestDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The area's longer description. The attribute sets MaxLength to 4000, and in View mode the
    ''' field is hidden when it is empty.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestFullDsc", MaxLength:=4000)>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestFullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NoteOfInterestFullDsc Value)"
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.NoteOfInterestFullDsc
        End Get 'NoteOfInterestArea_NoteOfInterestFullDsc_Get
    End Property 'NoteOfInterestArea_NoteOfInterestFullDsc
    ReadOnly Property NoteOfInterestArea_NoteOfInterestFullDsc_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_NoteOfInterestFullDsc", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("NoteOfInterestFullDsc", "Note Of Interest Full")
        End Get
    End Property 'NoteOfInterestArea_NoteOfInterestFullDsc_Label
    ReadOnly Property NoteOfInterestArea_NoteOfInterestFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_NoteOfInterestFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If NoteOfInterestArea_NoteOfInterestFullDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid from the area lookup. Its visibility ignores the value.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "TortenixForm")>
    Public ReadOnly Property NoteOfInterestArea_TortenixForm() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.TortenixForm
        End Get 'NoteOfInterestArea_TortenixForm_Get
    End Property 'NoteOfInterestArea_TortenixForm
    ReadOnly Property NoteOfInterestArea_TortenixForm_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_TortenixForm", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
        End Get
    End Property 'NoteOfInterestArea_TortenixForm_Label
    ReadOnly Property NoteOfInterestArea_TortenixForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_TortenixForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The area's progress text. It is hidden in View mode when it is Nothing or empty, like the
    ''' other string area fields.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestProgressInfo", MaxLength:=4000)>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestProgressInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NoteOfInterestProgressInfo Value)"
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.NoteOfInterestProgressInfo
        End Get 'NoteOfInterestArea_NoteOfInterestProgressInfo_Get
    End Property 'NoteOfInterestArea_NoteOfInterestProgressInfo
    ReadOnly Property NoteOfInterestArea_NoteOfInterestProgressInfo_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_NoteOfInterestProgressInfo", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("NoteOfInterestProgressInfo", "Note Of Interest Progress Info")
        End Get
    End Property 'NoteOfInterestArea_NoteOfInterestProgressInfo_Label
    ReadOnly Property NoteOfInterestArea_NoteOfInterestProgressInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_NoteOfInterestProgressInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If NoteOfInterestArea_NoteOfInterestProgressInfo = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean from the area lookup. It is shown in every mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "ServiceTypeNoteOfInterest")>
    Public ReadOnly Property NoteOfInterestArea_ServiceTypeNoteOfInterest() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.ServiceTypeNoteOfInterest
        End Get 'NoteOfInterestArea_ServiceTypeNoteOfInterest_Get
    End Property 'NoteOfInterestArea_ServiceTypeNoteOfInterest
    ReadOnly Property NoteOfInterestArea_ServiceTypeNoteOfInterest_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_ServiceTypeNoteOfInterest", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ServiceTypeNoteOfInterest", "Service Type Note Of Interest")
        End Get
    End Property 'NoteOfInterestArea_ServiceTypeNoteOfInterest_Label
    ReadOnly Property NoteOfInterestArea_ServiceTypeNoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_ServiceTypeNoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean from the area lookup that follows the same always-visible default as the other
    ''' Boolean fields.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "ShowInCatalog")>
    Public ReadOnly Property NoteOfInterestArea_ShowInCatalog() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.ShowInCatalog
        End Get 'NoteOfInterestArea_ShowInCatalog_Get
    End Property 'NoteOfInterestArea_ShowInCatalog
    ReadOnly Property NoteOfInterestArea_ShowInCatalog_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_ShowInCatalog", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property 'NoteOfInterestArea_ShowInCatalog_Label
    ReadOnly Property NoteOfInterestArea_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like the contact's Archive, the area's Archive has a label and a visibility flag but no
    ''' value property here.
    ''' </summary>
    ReadOnly Property NoteOfInterestArea_Archive_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_Archive", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property 'NoteOfInterestArea_Archive_Label
    ReadOnly Property NoteOfInterestArea_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean from the area lookup. It is read-only here and is visible by default in every
    ''' mode.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "AllowOrganisation")>
    Public ReadOnly Property NoteOfInterestArea_AllowOrganisation() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return NoteOfInterestArea_NoteOfInterestAreaLK?.AllowOrganisation
        End Get 'NoteOfInterestArea_AllowOrganisation_Get
    End Property 'NoteOfInterestArea_AllowOrganisation
    ReadOnly Property NoteOfInterestArea_AllowOrganisation_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("NoteOfInterestArea_AllowOrganisation", sValue) Then Return sValue
            Return XperiosLanguage.GetLanguageString("AllowOrganisation", "Allow Organisation")
        End Get
    End Property 'NoteOfInterestArea_AllowOrganisation_Label
    ReadOnly Property NoteOfInterestArea_AllowOrganisation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_AllowOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Properties Address"
    ''' <summary>
    ''' This label skips the user label hook and reads the language key "Address_Label" directly, so
    ''' only a translation can change it.
    ''' </summary>
    ReadOnly Property Address_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Address_Label", "Address")
        End Get
    End Property 'ContactID_Address_Label
    ''' <summary>
    ''' Not tied to a view mode or to user code: the address heading shows whenever AddressLine1 is
    ''' neither Nothing nor empty. A design-mode sample value makes it visible.
    ''' </summary>
    ReadOnly Property Address_Visible As Boolean
        Get
            Return Not ContactID_AddressLine1 = ""
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Fetches the record only when no model is loaded, with no dependants. When a model is already
    ''' present, it returns a new ServerReplyContext without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext
        ' A model that is already loaded is never refreshed here, even if the server copy has
        ' changed, so calling this twice costs at most one fetch.
        If ItemModel Is Nothing Then ReplyContext = Await GetItemAsync(0) Else ReplyContext = New ServerReplyContext()
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Fetches by the current NoteOfInterest value. Without a model, that key comes from the lookup
    ''' row's "ID" column, so a lookup-only item can load its full record this way.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(NoteOfInterest, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads one record by ID. Without a parent collection the item loads its own lookups first. A
    ''' successful fetch with no row is turned into a failure. On success the model is replaced, the
    ''' load hooks run, and the modified flag is cleared.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before anything else, so the hooks below can read it even on the
        ' early-return path.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports False, the server is not called and a new
        ' ServerReplyContext is returned, so the current model and the modified flag stay as they
        ' were.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()
        ' Only a standalone item loads lookups here. Items in a collection read the collection's
        ' area list through NoteOfInterestAreaLK. The local variable is simply Me, and
        ' LookupsLoaded receives True, because LoadLookupsAsync always returns True.
        If ParentCollection Is Nothing Then
            Dim ParentViewModel As NoteOfInterestViewModel = Me
            ParentViewModel.LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' BeforeGetItem runs after the lookups are loaded and before the server call, so it sees
        ' the lookups but still the old model.
        BeforeGetItem()

        ' A new proxy is created for each fetch, and UseMaster is passed through to it. The second
        ' argument is always False here.
        Dim ModelReplyContext = Await New NoteOfInterestProxy(UseMaster, False).GetNoteOfInterestModelAsync(ID)
        If ModelReplyContext.Success Then
            ' The server may report success with no row. That case is rewritten as a failure, with
            ' a message that includes the requested ID, so callers cannot mistake it for a loaded
            ' record.
            If ModelReplyContext.Model Is Nothing Then
                ModelReplyContext.ResultInformation = ""
                ModelReplyContext.Success = False
                ModelReplyContext.ErrorContext = New ErrorContext(String.Format("NoteOfInterest with ID {0} not found", ID), String.Empty, String.Empty)
                Return ModelReplyContext.ToServerReplyContext
            End If
            ' The model is replaced only on success. A failed fetch leaves the previous model, and
            ' its data, in place.
            ItemModel = ModelReplyContext.Model

            'Load Linked Tables
            Dim lkReply = Await LoadLinkedTablesAsync()

            ' The reply from the linked-table load and the reply from AfterGetItemAsync are both
            ' ignored, so a failure in either step does not change the result that is returned.
            Dim AfterGetReply = Await AfterGetItemAsync()
            ' The flag is cleared after the hooks, so any field writes made while loading do not
            ' leave a freshly fetched record marked as modified.
            Modified = False
        End If

        ' The proxy's reply is converted and returned whether it succeeded or not, carrying the
        ' not-found error set above when that applies.
        Return ModelReplyContext.ToServerReplyContext
    End Function

    ' Asynchronous method to get linked tables
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This has no linked tables to fetch, so it returns a completed, new ServerReplyContext.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' The load-hook step in GetItemAsync calls this. It returns a new ServerReplyContext
    ''' immediately, so that step adds no server traffic here.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Saves in a fixed order: the user veto, the server update, the user after-hook, clearing the
    ''' modified flag, then pushing the change to the sync target. A failure at any earlier step
    ''' returns at once, before the sync push and with the flag still set.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'Check if Update User code has given permission to update the model
        Dim UpdateReply = Await BeforeUpdateUserCodeAsync()
        ' User code can refuse the save, and in that case nothing reaches the server and the item
        ' stays modified.
        If UpdateReply.Success = False Then Return UpdateReply

        Dim NoteOfInterestProxy As New NoteOfInterestProxy(UseMaster, False)
        ' The whole model is sent in one update call through this proxy, and the same proxy is
        ' reused for the sync step below.
        UpdateReply = Await NoteOfInterestProxy.UpdateNoteOfInterestModelAsync(ItemModel)
        If UpdateReply.Success = False Then Return UpdateReply

        ' The after-hook replaces the reply, so on full success the caller receives the
        ' after-hook's reply, not the server's.
        UpdateReply = Await AfterUpdateUserCodeAsync()
        If UpdateReply.Success = False Then Return UpdateReply

        ' Only this item's flag is cleared. The parent collection's Modified flag, set by attached
        ' setters, is not touched here.
        Modified = False

        'Update Lookup Tables
        Await UpdateLKDataAsync(NoteOfInterestProxy)

        ' The sync step returns no result, so its outcome does not affect this reply. Only an
        ' exception from it would reach the caller.
        Return UpdateReply
    End Function

    ''' <summary>
    ''' Pushes one change to the sync target according to the model's state. An added or modified
    ''' record is sent as a copy, a deleted one is sent by its key, and an unchanged record sends
    ''' nothing. The added-or-modified test is made first, so a model reporting both states is
    ''' synced as an update.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(NoteOfInterestProxy As NoteOfInterestProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' The copy is built through this view model's properties, which read the loaded model.
            ' It holds only the eight note fields listed, and no contact or area lookup data.
            Dim NewModel As New NoteOfInterestModel With {
            .NoteOfInterest = Me.NoteOfInterest,
            .NoteOfInterestArea = Me.NoteOfInterestArea,
            .DateOfInterest = Me.DateOfInterest,
            .ContactID = Me.ContactID,
            .TortenixFormXML = Me.TortenixFormXML,
            .LastAcknowledged = Me.LastAcknowledged,
            .NextAcknowledgmentDue = Me.NextAcknowledgmentDue,
            .Closed = Me.Closed
        }

            ' The first argument is always True in both sync calls of this class.
            Await NoteOfInterestProxy.UpdateNoteOfInterestToSyncAsync(True, NewModel)
        ElseIf ItemModel.WasDeleted Then
            ' Only the key is sent for a delete, because the copy built above is needed only for
            ' updates.
            Await NoteOfInterestProxy.DeleteNoteOfInterestToSyncAsync(True, NoteOfInterest)
        End If
    End Function

    ''' <summary>
    ''' Loads the area list at most once per item. The flag is set before the await, so a second
    ''' call made while the first is still running does not start another fetch. The completion hook
    ''' runs on every call, and the method always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the code after this await run without returning to the
            ' captured context, so the list assignment and the notifications below may run on a
            ' different thread from the caller.
            Dim ModelLKReplyContext = Await New NoteOfInterestAreaProxy(UseMaster, False).NoteOfInterestAreaLookupAsync("").ConfigureAwait(False)
            Dim ListMemberList = New List(Of LKNoteOfInterestAreaViewModel)
            If ModelLKReplyContext.Success Then
                ' Each lookup model is wrapped in its own LKNoteOfInterestAreaViewModel, keeping
                ' the server's order. An empty successful reply produces an empty list.
                For Each item In ModelLKReplyContext.ModelList
                    ListMemberList.Add(New LKNoteOfInterestAreaViewModel With {.LKNoteOfInterestAreaModel = item})
                Next
                ' This goes through the NoteOfInterestAreaLK setter, which fills the local field.
                ' That field is what a standalone item's getter returns.
                NoteOfInterestAreaLK = ListMemberList
            Else
                ' On failure an empty list is stored rather than Nothing, so the FilterLookup path
                ' in AvailableNoteOfInterestAreaLK still runs. LookupsLoaded stays True, so a
                ' later call does not retry.
                NoteOfInterestAreaLK = New List(Of LKNoteOfInterestAreaViewModel)
            End If
            ' These two notifications are raised whether the load succeeded or failed, so the
            ' bound area choices refresh in both cases.
            RaisePropertyChanged("AvailableNoteOfInterestAreaLK")
            RaisePropertyChanged("NoteOfInterestArea_DisplayName")
        End If

        ' The completion hook runs even when the lookups were already loaded, so it is called on
        ' every call to this method.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

    ''' <summary>
    ''' The contact lookup is made ready first, and the base data load runs after it. Its result is
    ''' what the caller receives.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await EnsureContactID_ContactLKLoadedAsync()

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

#End Region



End Class 'Class NoteOfInterestViewModel
