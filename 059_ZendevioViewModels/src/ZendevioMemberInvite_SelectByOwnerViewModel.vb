' Exposes one member-invite record as a bindable list item, with the underlying model held in the
' base class's ItemModelBase and reached through ItemModel. Each data property follows one
' pattern: the getter returns a placeholder in design mode, otherwise reads ItemModel, and the
' setter writes through ChangePropertyValue, raises change notifications, marks the model and the
' row modified, dirties the parent collection when the row is attached, and records the old value
' with PropertyModified. The _Label, _Visible, _ToolTip and _Formatted companions first ask the
' base class's user hooks and fall back to built-in defaults only when those decline. The
' constructor wires the row to its parent collection before InitialiseViewModel runs.
Imports System.ComponentModel
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports System.Text.RegularExpressions
Imports System.Threading


''' <summary>
''' One row of the select-by-owner list; it keeps no field of its own, so every value lives in the
''' model or in base-class state.
''' </summary>
Public Class ZendevioMemberInvite_SelectByOwnerViewModel
  Inherits ListItemBaseViewModel

  Public ReadOnly Property ParentCollection As ZendevioMemberInvite_SelectByOwnerViewModelCollection
    Get
      ' CType fails with a cast exception if ParentListCollection holds another collection type.
      ' Outside design mode the constructor has always assigned it.
      Return CType(ParentListCollection, ZendevioMemberInvite_SelectByOwnerViewModelCollection)
    End Get
  End Property

  Public Property ItemModel As ZendevioMemberInvite_SelectByOwnerModel
    Get
      ' Same cast rule: assigning a model of another type through ItemModelBase makes this getter
      ' throw.
      Return CType(ItemModelBase, ZendevioMemberInvite_SelectByOwnerModel)
    End Get
    Set(value As ZendevioMemberInvite_SelectByOwnerModel)
      ItemModelBase = value
    End Set
  End Property

#Region "GroupName"

  ''' <summary>
  ''' MaxLength is only attribute metadata here; the setter neither checks nor truncates the length.
  ''' </summary>
  <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)>
  Public Property GroupName As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(GroupName Value)"
      End If

      Dim Result As String = Nothing

      If ItemModel IsNot Nothing Then
        Result = ItemModel.GroupName
      End If

      Return Result
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored, so a binding cannot null out the name. An empty string
      ' still passes through and is stored.
      If value Is Nothing Then
        Exit Property
      End If

      If ItemModel Is Nothing Then
        Exit Property
      End If

      ' The old value is captured before the change so that PropertyModified receives the pre-edit
      ' value.
      Dim OldValue As String = ItemModel.GroupName
      If ChangePropertyValue(ItemModel.GroupName, value, NameOf(GroupName)) Then
        RaisePropertyChanged(NameOf(GroupName))
      End If
      ' From here on the steps run even when ChangePropertyValue reported no change, so
      ' re-entering the same text still flags the model, the row and, if attached, the collection
      ' as modified.
      ItemModel.MarkAsModified()

      ' Attached comes from the constructor's Attach argument; a detached row marks only itself
      ' modified.
      If Attached Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified(NameOf(GroupName), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property GroupName_Label As String
    Get
      Dim S As String = ""

      ' A label supplied by user code wins; otherwise the language table is asked for the
      ' property's name, with the English default as fallback.
      If Not UserGetLabelDsc(NameOf(GroupName), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(GroupName), "Group Name")
      End If

      Return S
    End Get
  End Property

  Public ReadOnly Property GroupName_Visible As Boolean
    Get
      ' Hide and Show from user code override everything, and any unlisted enum value hides the
      ' field. Under Default the field shows unless the row is in View mode and has nothing to
      ' show.
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(GroupName))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          Select Case ViewMode
            Case ViewModeEnum.View
              ' In Visual Basic, Nothing = "" is True, so a missing model (a Nothing result) and
              ' an empty name both hide the field in View mode.
              If GroupName = "" Then
                Return False
              End If
            Case Else
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GroupName_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(GroupName))

      ' This test also catches a Nothing result from UserDefinedToolTip, because VB string
      ' equality treats Nothing as "".
      If S = "" Then
        S = "Enter GroupName"
      End If

      Return S
    End Get
  End Property

#End Region 'GroupName

#Region "InviteDateTime"

  Public ReadOnly Property InviteDateTime_Formatted As String
    Get
      Dim S As String = ""

      If Not UserGetFormattedValue(NameOf(InviteDateTime), S) Then
        ' The format uses the UI culture. For example, the 1st of January 2000 becomes "01-Jan-00"
        ' under an English culture. Because Date cannot be null, a row without a model formats
        ' Date.MinValue as "01-Jan-01".
        S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDateTime)
      End If

      Return S
    End Get
  End Property

  <VSEditor("tblZendevioMemberInvite", "InviteDateTime")>
  Public Property InviteDateTime As Date
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        ' The string is turned into a Date by implicit conversion, which needs Option Strict Off
        ' and parses with the current culture.
        Return "01-Jan-2000"
      End If

      If ItemModel Is Nothing Then
        ' Nothing for a Date is Date.MinValue, so callers get that value rather than a null.
        Return Nothing
      Else
        Return ItemModel.InviteDateTime
      End If
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        Dim OldValue As Date = ItemModel.InviteDateTime
        If ChangePropertyValue(ItemModel.InviteDateTime, value, NameOf(InviteDateTime)) Then
          RaisePropertyChanged(NameOf(InviteDateTime))
          ' The formatted text is derived from this date, so it is notified too and any bound
          ' display text refreshes.
          RaisePropertyChanged(NameOf(InviteDateTime_Formatted))
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified(NameOf(InviteDateTime), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property InviteDateTime_Label As String
    Get
      Dim S As String = ""

      If Not UserGetLabelDsc(NameOf(InviteDateTime), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(InviteDateTime), "Invite Date Time")
      End If

      Return S
    End Get
  End Property

  Public ReadOnly Property InviteDateTime_Visible As Boolean
    Get
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(InviteDateTime))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          Select Case ViewMode
            Case ViewModeEnum.View
              ' This compares against Date.MinValue, so a date that was never set hides in View
              ' mode.
              If InviteDateTime = Nothing Then
                Return False
              End If
            Case Else
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property InviteDateTime_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(InviteDateTime))

      If S = "" Then
        S = "Enter InviteDateTime"
      End If

      Return S
    End Get
  End Property

#End Region 'InviteDateTime

#Region "InviteStatus"

  ''' <summary>
  ''' The status is limited to a single character by this metadata; the setter itself does not
  ''' enforce it.
  ''' </summary>
  <VSEditor("tblZendevioMemberInvite", "InviteStatus", MaxLength:=1)>
  Public Property InviteStatus As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(InviteStatus Value)"
      End If

      Dim Result As String = Nothing

      If ItemModel IsNot Nothing Then
        Result = ItemModel.InviteStatus
      End If

      Return Result
    End Get
    Set(value As String)
      ' As with GroupName, Nothing is ignored while an empty string is accepted.
      If value Is Nothing Then
        Exit Property
      End If

      If ItemModel Is Nothing Then
        Exit Property
      End If

      Dim OldValue As String = ItemModel.InviteStatus
      If ChangePropertyValue(ItemModel.InviteStatus, value, NameOf(InviteStatus)) Then
        RaisePropertyChanged(NameOf(InviteStatus))
      End If
      ItemModel.MarkAsModified()

      If Attached Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified(NameOf(InviteStatus), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property InviteStatus_Label As String
    Get
      Dim S As String = ""

      If Not UserGetLabelDsc(NameOf(InviteStatus), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(InviteStatus), "Invite Status")
      End If

      Return S
    End Get
  End Property

  Public ReadOnly Property InviteStatus_Visible As Boolean
    Get
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(InviteStatus))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          Select Case ViewMode
            Case ViewModeEnum.View
              If InviteStatus = "" Then
                Return False
              End If
            Case Else
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property InviteStatus_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(InviteStatus))

      If S = "" Then
        S = "Enter InviteStatus"
      End If

      Return S
    End Get
  End Property

#End Region 'InviteStatus

#Region "ProcessedDate"

  Public ReadOnly Property ProcessedDate_Formatted As String
    Get
      Dim S As String = ""

      If Not UserGetFormattedValue(NameOf(ProcessedDate), S) Then
        ' With no processed date the text stays "", so a user formatter can still supply text for
        ' the empty case.
        If ProcessedDate.HasValue Then
          S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
        End If
      End If

      Return S
    End Get
  End Property

  <VSEditor("tblZendevioMemberInvite", "ProcessedDate")>
  Public Property ProcessedDate As Date?
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        ' Converted implicitly to a nullable Date, in the same way as the InviteDateTime
        ' placeholder.
        Return "01-Jan-2000"
      End If

      Dim Result As Date? = Nothing

      ' The empty Then branch leaves Result as Nothing when there is no model, so the property
      ' reads as having no value.
      If ItemModel Is Nothing Then
      Else
        If ItemModel.ProcessedDate.HasValue Then
          Result = ItemModel.ProcessedDate
        End If
      End If

      Return Result
    End Get
    Set(value As Date?)
      If ItemModel IsNot Nothing Then
        Dim OldValue As Date? = ItemModel.ProcessedDate
        If ChangePropertyValue(ItemModel.ProcessedDate, value, NameOf(ProcessedDate)) Then
          RaisePropertyChanged(NameOf(ProcessedDate))
          RaisePropertyChanged(NameOf(ProcessedDate_Formatted))
          ' Visibility is also notified because in View mode it depends on whether a date is
          ' present.
          RaisePropertyChanged(NameOf(ProcessedDate_Visible))
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified(NameOf(ProcessedDate), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ProcessedDate_Label As String
    Get
      Dim S As String = ""

      If Not UserGetLabelDsc(NameOf(ProcessedDate), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(ProcessedDate), "Processed Date")
      End If

      Return S
    End Get
  End Property

  ''' <summary>
  ''' Bridges a checkbox to the nullable date. Checking it stamps today's date with the time
  ''' stripped, for example 14:30 on a given day becomes midnight of that day. It does this even
  ''' when a date is already present, so an earlier date is replaced. Unchecking clears the date.
  ''' </summary>
  Public Property ProcessedDate_IsChecked As Boolean
    Get
      Return ProcessedDate.HasValue
    End Get
    Set
      ' This is read before the assignment below, which goes through the ProcessedDate setter and
      ' so already notifies, marks the row modified and records its own old date.
      Dim OldValue As Boolean = ProcessedDate.HasValue

      If Value Then
        ProcessedDate = Date.Now.Date
      Else
        ProcessedDate = Nothing
      End If

      RaisePropertyChanged(NameOf(ProcessedDate_IsChecked))
      RaisePropertyChanged(NameOf(ProcessedDate_Visible))
      ' Each toggle therefore records two modifications: the nullable date from the ProcessedDate
      ' setter and this Boolean flag.
      PropertyModified(NameOf(ProcessedDate_IsChecked), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ProcessedDate_Visible As Boolean
    Get
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ProcessedDate))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          Select Case ViewMode
            Case ViewModeEnum.View
              ' In Visual Basic, = binds tighter than Not, so this reads Not (HasValue = True) and
              ' hides the field in View mode when no date is set.
              If Not ProcessedDate.HasValue = True Then
                Return False
              End If
            Case Else
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ProcessedDate_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(ProcessedDate))

      If S = "" Then
        S = "Enter ProcessedDate"
      End If

      Return S
    End Get
  End Property

#End Region 'ProcessedDate

#Region "ZendevioGroup"

  <VSEditor("tblZendevioMemberInvite", "ZendevioGroup")>
  Public Property ZendevioGroup As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ZendevioGroup
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.ZendevioGroup
        ' The same pattern as the other keys: notify only on a real change, but mark the row
        ' modified on every assignment.
        If ChangePropertyValue(ItemModel.ZendevioGroup, value, NameOf(ZendevioGroup)) Then
          RaisePropertyChanged(NameOf(ZendevioGroup))
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified(NameOf(ZendevioGroup), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ZendevioGroup_Label As String
    Get
      Dim S As String = ""

      If Not UserGetLabelDsc(NameOf(ZendevioGroup), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(ZendevioGroup), "Zendevio Group")
      End If

      Return S
    End Get
  End Property

  Public ReadOnly Property ZendevioGroup_Visible As Boolean
    Get
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ZendevioGroup))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          ' This inner Select has no branches, so under Default the key field is shown in every
          ' view mode, whatever its value.
          Select Case ViewMode
            Case ViewModeEnum.View
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ZendevioGroup_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(ZendevioGroup))

      If S = "" Then
        S = "Enter ZendevioGroup"
      End If

      Return S
    End Get
  End Property

#End Region 'ZendevioGroup

#Region "ZendevioID"

  <VSEditor("tblZendevioMemberInvite", "ZendevioID")>
  Public Property ZendevioID As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ZendevioID
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.ZendevioID
        If ChangePropertyValue(ItemModel.ZendevioID, value, NameOf(ZendevioID)) Then
          RaisePropertyChanged(NameOf(ZendevioID))
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified(NameOf(ZendevioID), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ZendevioID_Label As String
    Get
      Dim S As String = ""

      If Not UserGetLabelDsc(NameOf(ZendevioID), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
      End If

      Return S
    End Get
  End Property

  Public ReadOnly Property ZendevioID_Visible As Boolean
    Get
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ZendevioID))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          Select Case ViewMode
            Case ViewModeEnum.View
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ZendevioID_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(ZendevioID))

      If S = "" Then
        S = "Enter ZendevioID"
      End If

      Return S
    End Get
  End Property

#End Region 'ZendevioID

#Region "ZendevioMemberInvite"

  <VSEditor("tblZendevioMemberInvite", "ZendevioMemberInvite")>
  Public Property ZendevioMemberInvite As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ZendevioMemberInvite
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.ZendevioMemberInvite
        If ChangePropertyValue(ItemModel.ZendevioMemberInvite, value, NameOf(ZendevioMemberInvite)) Then
          RaisePropertyChanged(NameOf(ZendevioMemberInvite))
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified(NameOf(ZendevioMemberInvite), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ZendevioMemberInvite_Label As String
    Get
      Dim S As String = ""

      If Not UserGetLabelDsc(NameOf(ZendevioMemberInvite), S) Then
        S = ZendevioLanguage.GetLanguageString(NameOf(ZendevioMemberInvite), "Zendevio Member Invite")
      End If

      Return S
    End Get
  End Property

  Public ReadOnly Property ZendevioMemberInvite_Visible As Boolean
    Get
      Dim UserCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ZendevioMemberInvite))

      Select Case UserCheckVis
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Default
          Select Case ViewMode
            Case ViewModeEnum.View
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ZendevioMemberInvite_ToolTip As String
    Get
      Dim S As String = MyBase.UserDefinedToolTip(NameOf(ZendevioMemberInvite))

      If S = "" Then
        S = "Enter ZendevioMemberInvite"
      End If

      Return S
    End Get
  End Property

#End Region 'ZendevioMemberInvite

#Region "Standard Properties"

  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' The null-conditional returns Nothing when no parent collection is set, for example on a
      ' design-mode instance.
      Return ParentCollection?.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      Return ParentCollection?.ParentContainerViewModel
    End Get
  End Property

#End Region 'Standard Properties

#Region "Constructors"

  Public Sub New(ParentCollection As ZendevioMemberInvite_SelectByOwnerViewModelCollection, Attach As Boolean)
    ' In design mode the parent is not wired and the row is not added to any list. ItemTypeDsc and
    ' InitialiseViewModel still run in both modes.
    If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
      ParentListCollection = ParentCollection
      Attached = Attach

      If Attach Then
        ' Me.ParentCollection means the property, not the parameter that shadows it; it casts the
        ' value just stored. The row is in VmList before InitialiseViewModel runs.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    ItemTypeDsc = "ZendevioMemberInvite_SelectByOwners"

    InitialiseViewModel()
  End Sub

  Public Shared ReadOnly Property ZendevioMemberInvite_SelectByOwnerViewModel_DesignMode As ZendevioMemberInvite_SelectByOwnerViewModel
    Get
      ' The constructor runs InitialiseViewModel before the blank model is assigned, so
      ' initialisation sees no model. Outside design mode Attach True also adds the row to the
      ' fresh collection's VmList.
      Dim VM As New ZendevioMemberInvite_SelectByOwnerViewModel(New ZendevioMemberInvite_SelectByOwnerViewModelCollection, True)
      Dim M As New ZendevioMemberInvite_SelectByOwnerModel
      ' After this, getters outside design mode read the empty model's defaults instead of taking
      ' the Nothing-model branches.
      VM.ItemModelBase = M

      Return VM
    End Get
  End Property

#End Region 'Constructors

End Class
