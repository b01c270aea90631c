#If DESIGN Then
Imports Tortenix.Xperios.Client
#End If
Imports System.Threading
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModel

#Region "Properties"

    ''' <summary>
    ''' User Code Driven property - Status_Waiting_Visible: As Boolean
    ''' </summary>
    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get
            ' Only an explicit Hide or an unrecognised value hides the status; Notspecified
            ' counts as visible.
            Select Case Me.UserCodeCheckVisibility("Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User Code Driven property - Status_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("Status")
            ' In Visual Basic a String compared with = Nothing is also true for an empty
            ' string, so a blank user tooltip falls back to the language string just as a
            ' missing one does.
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column TermRequired1 [Type: bit]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired1")>
    Public Property TermRequired1 As Boolean
        Get
            ' In the designer a fixed value is returned so no model or lookup is touched.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A loaded item model always wins; the lookup view model is read only when no item
            ' model is present.
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermRequired1
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Boolean)("TermRequired1")
        End Get
        Set(Value As Boolean)
            ' Without an item model there is nothing to write to, so the assignment is dropped
            ' and no change is recorded.
            If ItemModel Is Nothing Then Exit Property
            ' The original is read before ChangePropertyValue is given the model property,
            ' because after that call the model may already hold the new value and
            ' PropertyModified would receive the wrong before value.
            Dim OriginalValue As Boolean = ItemModel.TermRequired1
            If ChangePropertyValue(ItemModel.TermRequired1, Value, "TermRequired1") Then
                RaisePropertyChanged("TermRequired1")
            End If
            ' These steps run whether or not ChangePropertyValue reported a change, so
            ' assigning the same value still marks the item model, this view model and, when
            ' attached, the parent collection as modified.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("TermRequired1", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired1 [Type: bit]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property TermRequired1_Label As String
        Get
            Dim Result As String = ""
            ' A label from user settings takes precedence; otherwise the language string keyed
            ' on the column name is used, with the English text as its default.
            If Not UserGetLabelDsc("TermRequired1", Result) Then
                Result = XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired1 [Type: bit]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property TermRequired1_Visible As Boolean
        Get
            ' Every view mode yields True for Notspecified, so this field is hidden only by an
            ' explicit Hide or an unrecognised visibility value.
            Select Case Me.UserCodeCheckVisibility("TermRequired1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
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
    ''' User Code Driven property - TermRequired1_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property TermRequired1_ToolTip As String
        Get
            ' A user tooltip takes precedence; the language string is keyed with a _ToolTip
            ' suffix so it does not clash with the label key.
            Dim lTooltip As String = UserDefinedToolTip("TermRequired1")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("TermRequired1_ToolTip", "Enter Term Required 1")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column TermRequired2 [Type: bit]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired2")>
    Public Property TermRequired2 As Boolean
        Get
            ' Same rules as TermRequired1: fixed in the designer, item model first, lookup
            ' view model otherwise.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermRequired2
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Boolean)("TermRequired2")
        End Get
        Set(Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue for the same reason as in TermRequired1.
            Dim OriginalValue As Boolean = ItemModel.TermRequired2
            If ChangePropertyValue(ItemModel.TermRequired2, Value, "TermRequired2") Then
                RaisePropertyChanged("TermRequired2")
            End If
            ' Runs even when the value did not change, as in TermRequired1.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("TermRequired2", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired2 [Type: bit]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property TermRequired2_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermRequired2", Result) Then
                Result = XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired2 [Type: bit]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property TermRequired2_Visible As Boolean
        Get
            ' As for TermRequired1, every view mode shows the field unless Hide or an
            ' unrecognised value is returned.
            Select Case Me.UserCodeCheckVisibility("TermRequired2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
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
    ''' User Code Driven property - TermRequired2_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property TermRequired2_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("TermRequired2")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("TermRequired2_ToolTip", "Enter Term Required 2")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column TermRequired3 [Type: bit]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired3")>
    Public Property TermRequired3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermRequired3
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Boolean)("TermRequired3")
        End Get
        Set(Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue for the same reason as in TermRequired1.
            Dim OriginalValue As Boolean = ItemModel.TermRequired3
            If ChangePropertyValue(ItemModel.TermRequired3, Value, "TermRequired3") Then
                RaisePropertyChanged("TermRequired3")
            End If
            ' Runs even when the value did not change, as in TermRequired1.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("TermRequired3", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired3 [Type: bit]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property TermRequired3_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermRequired3", Result) Then
                Result = XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired3 [Type: bit]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property TermRequired3_Visible As Boolean
        Get
            ' As for TermRequired1, every view mode shows the field unless Hide or an
            ' unrecognised value is returned.
            Select Case Me.UserCodeCheckVisibility("TermRequired3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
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
    ''' User Code Driven property - TermRequired3_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property TermRequired3_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("TermRequired3")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("TermRequired3_ToolTip", "Enter Term Required 3")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column TermRequired4 [Type: bit]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired4")>
    Public Property TermRequired4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermRequired4
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Boolean)("TermRequired4")
        End Get
        Set(Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue for the same reason as in TermRequired1.
            Dim OriginalValue As Boolean = ItemModel.TermRequired4
            If ChangePropertyValue(ItemModel.TermRequired4, Value, "TermRequired4") Then
                RaisePropertyChanged("TermRequired4")
            End If
            ' Runs even when the value did not change, as in TermRequired1.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("TermRequired4", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired4 [Type: bit]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property TermRequired4_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermRequired4", Result) Then
                Result = XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired4 [Type: bit]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property TermRequired4_Visible As Boolean
        Get
            ' As for TermRequired1, every view mode shows the field unless Hide or an
            ' unrecognised value is returned.
            Select Case Me.UserCodeCheckVisibility("TermRequired4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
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
    ''' User Code Driven property - TermRequired4_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property TermRequired4_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("TermRequired4")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("TermRequired4_ToolTip", "Enter Term Required 4")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column TermRequired5 [Type: bit]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired5")>
    Public Property TermRequired5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermRequired5
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Boolean)("TermRequired5")
        End Get
        Set(Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue for the same reason as in TermRequired1.
            Dim OriginalValue As Boolean = ItemModel.TermRequired5
            If ChangePropertyValue(ItemModel.TermRequired5, Value, "TermRequired5") Then
                RaisePropertyChanged("TermRequired5")
            End If
            ' Runs even when the value did not change, as in TermRequired1.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("TermRequired5", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired5 [Type: bit]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property TermRequired5_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermRequired5", Result) Then
                Result = XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired5 [Type: bit]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property TermRequired5_Visible As Boolean
        Get
            ' As for TermRequired1, every view mode shows the field unless Hide or an
            ' unrecognised value is returned.
            Select Case Me.UserCodeCheckVisibility("TermRequired5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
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
    ''' User Code Driven property - TermRequired5_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property TermRequired5_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("TermRequired5")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("TermRequired5_ToolTip", "Enter Term Required 5")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column TermRequired6 [Type: bit]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired6")>
    Public Property TermRequired6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermRequired6
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Boolean)("TermRequired6")
        End Get
        Set(Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue for the same reason as in TermRequired1.
            Dim OriginalValue As Boolean = ItemModel.TermRequired6
            If ChangePropertyValue(ItemModel.TermRequired6, Value, "TermRequired6") Then
                RaisePropertyChanged("TermRequired6")
            End If
            ' Runs even when the value did not change, as in TermRequired1.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("TermRequired6", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired6 [Type: bit]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property TermRequired6_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermRequired6", Result) Then
                Result = XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property TermRequired6 [Type: bit]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property TermRequired6_Visible As Boolean
        Get
            ' As for TermRequired1, every view mode shows the field unless Hide or an
            ' unrecognised value is returned.
            Select Case Me.UserCodeCheckVisibility("TermRequired6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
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
    ''' User Code Driven property - TermRequired6_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property TermRequired6_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("TermRequired6")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("TermRequired6_ToolTip", "Enter Term Required 6")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Root ServiceRequestModel property mapped directly to the database column VenueID [Type: uniqueidentifier]
    ''' <para>Model property</para>
    ''' </summary>
    <VSEditor("tblServiceRequest", "VenueID")>
    Public Property VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' An item model without a venue returns Nothing here; the lookup view model is
                ' consulted only when there is no item model at all.
                If ItemModel.VenueID.HasValue Then
                    Return ItemModel.VenueID
                End If
                Return Nothing
            End If
            Return LKServiceRequestViewModel?.GetValue(Of Guid?)("VenueID")
        End Get
        Set(Value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue so PropertyModified receives the venue from
            ' before the assignment.
            Dim OriginalValue As Guid? = ItemModel.VenueID
            If ChangePropertyValue(ItemModel.VenueID, Value, "VenueID") Then
                RaisePropertyChanged("VenueID")
                ' VenueID_Visible depends on VenueID in Parent view mode, so it is raised
                ' alongside the value.
                RaisePropertyChanged("VenueID_Visible")
            End If
            ' Runs even when the venue did not change, so any assignment marks the row
            ' modified.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("VenueID", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property VenueID [Type: uniqueidentifier]
    ''' <para>Model property label generic view support</para>
    ''' </summary>
    ''' <remarks>Label used on generic finder screen</remarks>
    Public ReadOnly Property VenueID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VenueID", Result) Then
                Result = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return Result
        End Get
    End Property

    Public Property VenueID_IsChecked As Boolean
        Get
            ' The checked state is derived from VenueID and has no storage of its own.
            Return VenueID.HasValue
        End Get
        Set(Value As Boolean)
            ' Captures the checked state from before the assignment, passed to
            ' PropertyModified as the original value.
            Dim YToggled As Boolean = VenueID.HasValue
            Dim YDefault As Guid? = Nothing
            If Not Value Then
                VenueID = YDefault
            Else
                ' Ticking keeps the chosen venue; only an empty box stays empty.
                If Not VenueID.HasValue Then VenueID = YDefault
            End If
            ' Raised on every assignment, not only on a change, because the checked state and
            ' visibility are both derived from VenueID.
            RaisePropertyChanged("VenueID_IsChecked")
            RaisePropertyChanged("VenueID_Visible")
            PropertyModified(Of Boolean)("VenueID_IsChecked", YToggled, True)
        End Set
    End Property

    ''' <summary>
    ''' Supports generic display of ServiceRequestModel Property VenueID [Type: uniqueidentifier]
    ''' <para>Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
                            ' In Parent view an unset venue is hidden; in Full view it shows
                            ' even when empty.
                            If VenueID Is Nothing Then Return False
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
    ''' User Code Driven property - VenueID_ToolTip: As String
    ''' </summary>
    ''' <remarks>This method is used to set the ToolTip property using User Code to override standard logic</remarks>
    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim lTooltip As String = UserDefinedToolTip("VenueID")
            If lTooltip = Nothing Then
                lTooltip = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
            End If
            Return lTooltip
        End Get
    End Property

    ''' <summary>
    ''' Strongly typed access to ViewModel's LKViewModel
    ''' </summary>
    Public ReadOnly Property LKServiceRequestViewModel As LKServiceRequestViewModel
        Get
            ' The property getters fall back to this typed view when there is no item model.
            Return LKViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A standalone item with no collection has no root view model.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New(ParentCollection As ServiceRequestViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' ParentCollection may be Nothing for a standalone item; the ?. then leaves
        ' ParentViewModel as Nothing.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        ' Attaching adds this row to the collection's VmList, so Attach needs a non-null
        ' ParentCollection.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "ServiceRequests"
        ' Called last so initialisation sees the collection, item model, lookup view model and
        ' attach state already assigned.
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Gives the row an empty lookup model of the matching type, which
        ' LKServiceRequestViewModel then returns.
        LKViewModel = New LKServiceRequestViewModel With {.LKServiceRequestModel = New LKServiceRequestModel()}
    End Sub

#End Region

#Region "LK Array Support"

    ''' <summary>
    ''' Rows in a collection share the collection's list instead of each keeping a copy. The
    ''' private field is returned only when there is no parent collection, so a list set while
    ''' attached is not read back through this getter.
    ''' </summary>
    Public Overloads Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearLK
            End If
            Return m_AcademicYearLK
        End Get
        Set(Value As List(Of LKAcademicYearViewModel))
            ' Only a changed list raises the AcademicYear notification; setting the same list
            ' again raises nothing.
            If ChangePropertyValue(m_AcademicYearLK, Value, "") Then
                ' If the value changed, then aows rebind the dropdowns to the list 
                ' when the property is bound to a combox, the source property should be set to the list property and the display path to name option
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' A list from GetAvailableLK takes precedence and is copied with ToList; only when
            ' it returns Nothing is the shared list filtered. With neither list present the
            ' result is Nothing, not an empty list.
            Dim Result = GetAvailableLK(Of LKAcademicYearViewModel)()
            If Result IsNot Nothing Then Return Result.ToList()
            If AcademicYearLK Is Nothing Then Return Nothing
            Return FilterLookup("AcademicYear", AcademicYearLK)
        End Get
    End Property

    ''' <summary>
    ''' Shared from the parent collection like AcademicYearLK; the private field is used only
    ''' without a collection.
    ''' </summary>
    Public Overloads Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ActivityRateLK
            End If
            Return m_ActivityRateLK
        End Get
        Set(Value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(m_ActivityRateLK, Value, "") Then
                ' If the value changed, then aows rebind the dropdowns to the list 
                ' when the property is bound to a combox, the source property should be set to the list property and the display path to name option
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            ' Same precedence as AvailableAcademicYearLK: GetAvailableLK first, then the
            ' filtered shared list, else Nothing.
            Dim Result = GetAvailableLK(Of LKActivityRateViewModel)()
            If Result IsNot Nothing Then Return Result.ToList()
            If ActivityRateLK Is Nothing Then Return Nothing
            Return FilterLookup("ActivityRate", ActivityRateLK)
        End Get
    End Property

    ''' <summary>
    ''' Shared from the parent collection like AcademicYearLK; the private field is used only
    ''' without a collection.
    ''' </summary>
    Public Overloads Property ProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ProspectusItemLK
            End If
            Return m_ProspectusItemLK
        End Get
        Set(Value As List(Of LKProspectusItemViewModel))
            If ChangePropertyValue(m_ProspectusItemLK, Value, "") Then
                ' If the value changed, then aows rebind the dropdowns to the list 
                ' when the property is bound to a combox, the source property should be set to the list property and the display path to name option
                RaisePropertyChanged("ProspectusItem")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            ' Same precedence as AvailableAcademicYearLK: GetAvailableLK first, then the
            ' filtered shared list, else Nothing.
            Dim Result = GetAvailableLK(Of LKProspectusItemViewModel)()
            If Result IsNot Nothing Then Return Result.ToList()
            If ProspectusItemLK Is Nothing Then Return Nothing
            Return FilterLookup("ProspectusItem", ProspectusItemLK)
        End Get
    End Property

    ''' <summary>
    ''' Shared from the parent collection like AcademicYearLK; the private field is used only
    ''' without a collection.
    ''' </summary>
    Public Overloads Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ResourceGroupLK
            End If
            Return m_ResourceGroupLK
        End Get
        Set(Value As List(Of LKResourceGroupViewModel))
            If ChangePropertyValue(m_ResourceGroupLK, Value, "") Then
                ' If the value changed, then aows rebind the dropdowns to the list 
                ' when the property is bound to a combox, the source property should be set to the list property and the display path to name option
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            ' Same precedence as AvailableAcademicYearLK: GetAvailableLK first, then the
            ' filtered shared list, else Nothing.
            Dim Result = GetAvailableLK(Of LKResourceGroupViewModel)()
            If Result IsNot Nothing Then Return Result.ToList()
            If ResourceGroupLK Is Nothing Then Return Nothing
            Return FilterLookup("ResourceGroup", ResourceGroupLK)
        End Get
    End Property

    ''' <summary>
    ''' Shared from the parent collection like AcademicYearLK; the private field is used only
    ''' without a collection.
    ''' </summary>
    Public Overloads Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ServiceTypeLK
            End If
            Return m_ServiceTypeLK
        End Get
        Set(Value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(m_ServiceTypeLK, Value, "") Then
                ' If the value changed, then aows rebind the dropdowns to the list 
                ' when the property is bound to a combox, the source property should be set to the list property and the display path to name option
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' Same precedence as AvailableAcademicYearLK: GetAvailableLK first, then the
            ' filtered shared list, else Nothing.
            Dim Result = GetAvailableLK(Of LKServiceTypeViewModel)()
            If Result IsNot Nothing Then Return Result.ToList()
            If ServiceTypeLK Is Nothing Then Return Nothing
            Return FilterLookup("ServiceType", ServiceTypeLK)
        End Get
    End Property

#End Region

#Region "LK Properties"

    ''' <summary>
    ''' Root ServiceRequestModel property mapped from a lookup model table/view into the LK property of root model as LKAcademicYearViewModel LK [Type: nvarchar]
    ''' <para>LK Model property</para>
    ''' </summary>
    ''' <remarks>Part of a join creating a LK Property to resolve from this AcademicYear to the foreign key [none] </remarks>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            End If
            ' Resolves through the academic year lookup; when that lookup is missing the ?.
            ' yields Nothing.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of AcademicYear_LKModel LK Property AcademicYear_AcademicYearDsc [Type: nvarchar]
    ''' <para>LK Model property label generic view support</para>
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", Result) Then
                ' A user override is looked up by the prefixed name, while the language string
                ' uses the bare column name.
                Result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of AcademicYear_LKModel LK Property AcademicYear_AcademicYearDsc [Type: nvarchar]
    ''' <para>LK Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
                            ' The = "" test in Visual Basic is also true when the description
                            ' is Nothing, which the ?. lookup yields when no academic year
                            ' resolves; either way the field is hidden in Parent view.
                            If AcademicYear_AcademicYearDsc = "" Then Return False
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
    ''' Root ServiceRequestModel property mapped from a lookup model table/view into the LK property of root model as LKAcademicYearViewModel LK [Type: int]
    ''' <para>LK Model property</para>
    ''' </summary>
    ''' <remarks>Part of a join creating a LK Property to resolve from this AcademicYear to the foreign key [none] </remarks>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Read through the same academic year lookup as the description.
            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of AcademicYear_LKModel LK Property AcademicYear_AcademicYearNo [Type: int]
    ''' <para>LK Model property label generic view support</para>
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of AcademicYear_LKModel LK Property AcademicYear_AcademicYearNo [Type: int]
    ''' <para>LK Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
                            ' For an Integer, = Nothing compares with zero, so an academic
                            ' year number of 0 hides the field in Parent view just as a
                            ' missing lookup does.
                            If AcademicYear_AcademicYearNo = Nothing Then Return False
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
    ''' Root ServiceRequestModel property mapped from a lookup model table/view into the LK property of root model as LKAcademicYearViewModel LK [Type: date]
    ''' <para>LK Model property</para>
    ''' </summary>
    ''' <remarks>Part of a join creating a LK Property to resolve from this AcademicYear to the foreign key [none] </remarks>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", Date)
            End If
            ' Read through the same academic year lookup as the description.
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property

    ''' <summary>
    ''' Supports generic formatted display of ServiceRequestModel LK Property AcademicYear_DefaultFirstSession [Type: date]
    ''' <para>LK Model property format generic view support</para>
    ''' </summary>
    ''' <remarks>Format for the applicable ViewMode</remarks>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-formatted value takes precedence over the built-in date pattern.
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", Result) Then
                ' The format follows the UI culture rather than the formatting culture, so the
                ' abbreviated month name changes with the user's language; the pattern gives a
                ' two-digit day, abbreviated month and two-digit year joined by hyphens.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession) ' no to string, handles empty items, because empty items can cause an exception
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of AcademicYear_LKModel LK Property AcademicYear_DefaultFirstSession [Type: date]
    ''' <para>LK Model property label generic view support</para>
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", Result) Then
                Result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Supports generic display of AcademicYear_LKModel LK Property AcademicYear_DefaultFirstSession [Type: date]
    ''' <para>LK Model property visibility generic view support</para>
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Parent
                            ' For a Date, = Nothing compares with Date.MinValue, so in Parent
                            ' view the field is hidden when the session date is unset.
                            If AcademicYear_DefaultFirstSession = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
