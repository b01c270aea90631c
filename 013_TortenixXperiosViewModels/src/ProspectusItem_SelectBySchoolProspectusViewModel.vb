' Presents one editable record for a bindable list; per the VSEditor attributes, it combines
' prospectus item, activity, activity rate and language-text columns. Each data property reads
' from and writes to the typed ItemModel, which shares its storage with ItemModelBase. Each data
' property has _Label, _Visible and _ToolTip companions. These first consult UserGetLabelDsc,
' UserCodeCheckVisibility or UserDefinedToolTip, and only then fall back to a language string, a
' view-mode rule or a fixed "Enter ..." text. Every setter pushes the value into the model and
' marks the model, the item and, when attached, the parent collection as modified. It then reports
' the old value through PropertyModified. In design mode the getters return placeholders and the
' constructor makes no parent link.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Each instance is one row owned by a ProspectusItem_SelectBySchoolProspectusViewModelCollection.
''' Rows built with Attach set to True add themselves to the collection's VmList and also flag the
''' collection whenever one of their fields is set.
''' </summary>
Public Class ProspectusItem_SelectBySchoolProspectusViewModel : Inherits ListItemBaseViewModel

#Region " Class Parent "
    Public Shadows ReadOnly Property ParentCollection() As ProspectusItem_SelectBySchoolProspectusViewModelCollection
        Get
            ' DirectCast yields Nothing when ParentListCollection is Nothing. It throws
            ' InvalidCastException if ParentListCollection holds any other collection type, so
            ' only this collection type may be assigned there.
            Return DirectCast(ParentListCollection, ProspectusItem_SelectBySchoolProspectusViewModelCollection)
        End Get
    End Property
#End Region

#Region " Class ItemModel And Properties "
    ''' <summary>
    ''' Typed view over ItemModelBase: the setter stores into ItemModelBase, so both always refer to
    ''' one model object. Because of Shadows, code that holds the item as its base type does not see
    ''' this property.
    ''' </summary>
    Public Shadows Property ItemModel() As Tortenix.Xperios.Models.ProspectusItem_SelectBySchoolProspectusModel
        Get
            ' CType fails if ItemModelBase holds a model of another type; a Nothing model simply
            ' comes back as Nothing.
            Return CType(ItemModelBase, Tortenix.Xperios.Models.ProspectusItem_SelectBySchoolProspectusModel)
        End Get
        Set(value As Tortenix.Xperios.Models.ProspectusItem_SelectBySchoolProspectusModel)
            ItemModelBase = value
        End Set
    End Property

#Region " Data Properties "
    ''' <summary>
    ''' The attribute pairs the property with a table and column name. The property is a
    ''' non-nullable Guid, so, unlike the string fields, it can never be set to Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Activity")> _
    Public Property Activity() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Activity
            Else
                ' Because Guid is a structure, Nothing here converts to the type's default value
                ' rather than a null reference. Callers therefore cannot tell "no model" from a
                ' stored value by testing for null.
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' Only the model is checked; a Guid value needs no null check. With no model attached,
            ' the assignment is silently dropped and nothing is flagged.
            If ItemModel IsNot Nothing then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified receives what the model held before this assignment.
                Dim Old As System.Guid = ItemModel.Activity
                ' PropertyChanged is raised only when ChangePropertyValue returns True. The
                ' bookkeeping below runs on every assignment, so re-assigning an equal value still
                ' marks the model, item and collection as modified.
                If ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                End If
                ItemModel.MarkAsModified()
                ' A detached item (constructed with Attach False) marks only itself and its model;
                ' the collection's Modified flag is left untouched.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified(Of System.Guid)("Activity", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Activity_Label() As String
        Get
            Dim Description AS String = ""
            ' When UserGetLabelDsc returns True, it has filled Description with a user-defined
            ' label, which is returned as is. The language lookup runs only when no such label
            ' exists.
            If NOT UserGetLabelDsc("Activity", Description) Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            ' A user rule overrides everything: False or True is returned directly, and the
            ' view-mode rules apply only when the rule reports NotSet.
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' The inner Select has only a Case Else, so with no user rule, Activity is
                    ' visible in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled enum members.
            Return False
        End  Get
    End Property
    Public ReadOnly Property Activity_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("Activity")
            ' In Visual Basic, comparing Nothing with "" gives True. So whether UserDefinedToolTip
            ' returns Nothing or an empty string, the tip becomes "Enter Activity".
            If TTT = "" Then TTT = "Enter Activity"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 100 is carried only by the attribute; the setter below stores a longer string
    ''' without checking its length.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)> _
    Public Property ActivityDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' String setters ignore Nothing: a field can be cleared with "" but never set to
            ' Nothing here, and a Nothing assignment marks nothing as modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing then
                Dim Old As String = ItemModel.ActivityDsc
                If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    RaisePropertyChanged("ActivityDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified("ActivityDsc", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("ActivityDsc", Description) Then
                ' The caption is "Activity", the same text used by Activity_Label, so both fields
                ' show one caption unless a user label sets them apart.
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty description hides the field. For example,
                            ' ActivityDsc = Nothing or "" gives False in View mode, while any
                            ' other mode gives True.
                            If ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("ActivityDsc")
            If TTT = "" Then TTT = "Enter ActivityDsc"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid: a null value means no rate is chosen, and ActivityRate1_IsChecked is derived
    ''' from exactly that.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate1")> _
    Public Property ActivityRate1() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' With a model present, null is passed through as null. Without a model the result
                ' is also null, so null covers both "no model" and "no rate chosen".
                If ItemModel.ActivityRate1.HasValue Then
                    Return ItemModel.ActivityRate1
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid?)
            ' Unlike the string setters, null is accepted here; assigning Nothing is how
            ' ActivityRate1_IsChecked clears the rate.
            If ItemModel IsNot Nothing then
                Dim Old As System.Guid? = ItemModel.ActivityRate1
                If ChangePropertyValue(ItemModel.ActivityRate1, value, "ActivityRate1") Then
                    RaisePropertyChanged("ActivityRate1")
                    ' The visibility notification is needed because ActivityRate1_Visible depends
                    ' on HasValue in View mode. It is raised only when ChangePropertyValue reports
                    ' a change.
                    RaisePropertyChanged("ActivityRate1_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified(Of System.Guid?)("ActivityRate1", Old, True)
            End If
    End Set
    End Property
    Public ReadOnly Property ActivityRate1_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("ActivityRate1", Description) Then
                Return XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            Else
                Return Description
            End If
        End Get
    End Property
    ''' <summary>
    ''' A checkbox-style view of the optional rate: the getter is True exactly when ActivityRate1
    ''' has a value.
    ''' </summary>
    Public Property ActivityRate1_IsChecked() As Boolean
        Get
            Return ActivityRate1.HasValue
        End Get
        Set(Value As Boolean)
            ' Old records whether a rate existed before this assignment; it is the value later
            ' reported to PropertyModified.
            Dim Old As Boolean
            Dim Current As System.Guid? = ActivityRate1
            Old = Current.HasValue
            ' Unchecking goes through the ActivityRate1 setter, not the model, so that setter's
            ' own change test, notifications and modified flags apply. Example: a rate is set and
            ' Value is False, so ActivityRate1 becomes null, the getter now returns False, and Old
            ' is True.
            If Value = False Then
                Current = Nothing
                ActivityRate1 = Current
            Else
                ' Ticking keeps the chosen rate; only an empty box stays empty.
                If Not Current.HasValue Then Current = Nothing
                ActivityRate1 = Current
            End If
            ' These two notifications fire on every assignment, even when nothing changed, so
            ' bindings always re-read the checkbox and the field's visibility.
            RaisePropertyChanged("ActivityRate1_IsChecked")
            RaisePropertyChanged("ActivityRate1_Visible")
' This report is separate from the one the ActivityRate1 setter makes. When the item has a model,
' one uncheck therefore produces two PropertyModified calls, under "ActivityRate1" and
' "ActivityRate1_IsChecked".
Call PropertyModified(Of Boolean)("ActivityRate1_IsChecked", Old, True)
    End Set
    End Property
    Public ReadOnly Property ActivityRate1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the rate field is hidden when no rate is chosen; in any
                            ' other mode it stays visible.
                            If NOT ActivityRate1.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End get
    End Property
    Public ReadOnly Property ActivityRate1_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("ActivityRate1")
            If TTT = "" Then TTT = "Enter ActivityRate1"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 500 is only declared on the attribute; the setter stores the string whatever its
    ''' length.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)> _
    Public Property ActivityRateDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing then
                Dim Old As String = ItemModel.ActivityRateDsc
                If ChangePropertyValue(ItemModel.ActivityRateDsc, value, "ActivityRateDsc") Then
                    RaisePropertyChanged("ActivityRateDsc")
                    ' ActivityRateDsc_Visible is re-raised because its View-mode result depends on
                    ' whether this text is empty.
                    RaisePropertyChanged("ActivityRateDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified("ActivityRateDsc", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRateDsc_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("ActivityRateDsc", Description) Then
                ' The caption is "Activity Rate", while ActivityRate1 uses "Activity Rate 1", so
                ' the two can be told apart on screen.
                Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both compare equal to "" here, so either value hides
                            ' the field in View mode.
                            If ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property ActivityRateDsc_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("ActivityRateDsc")
            If TTT = "" Then TTT = "Enter ActivityRateDsc"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' According to the attribute, this field and Title belong to the language table. The 4000
    ''' MaxLength is not checked by the setter.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)> _
    Public Property DescriptionDetail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DescriptionDetail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing then
                Dim Old As String = ItemModel.DescriptionDetail
                If ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
                    RaisePropertyChanged("DescriptionDetail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified("DescriptionDetail", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DescriptionDetail_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("DescriptionDetail", Description) Then
                Return XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same empty-means-hidden rule as the other text fields, applied only
                            ' in View mode.
                            If DescriptionDetail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property DescriptionDetail_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("DescriptionDetail")
            If TTT = "" Then TTT = "Enter DescriptionDetail"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' Although this looks like the record's own identifier, the setter treats it like any other
    ''' field: it can be reassigned, and doing so marks the record as modified.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ProspectusItem")> _
    Public Property ProspectusItem() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusItem
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing then
                Dim Old As System.Guid = ItemModel.ProspectusItem
                If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then
                    RaisePropertyChanged("ProspectusItem")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified(Of System.Guid)("ProspectusItem", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("ProspectusItem", Description) Then
                Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' With no user rule, this field is visible in every view mode, because only
                    ' Case Else exists.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property ProspectusItem_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("ProspectusItem")
            If TTT = "" Then TTT = "Enter ProspectusItem"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' ServiceType follows the same non-nullable Guid pattern as Activity, including the
    ''' default-value result when there is no model.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ServiceType")> _
    Public Property ServiceType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing then
                Dim Old As System.Guid = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified(Of System.Guid)("ServiceType", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("ServiceType", Description) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' As with Activity and ProspectusItem, no view mode hides this field unless a
                    ' user rule says so.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("ServiceType")
            If TTT = "" Then TTT = "Enter ServiceType"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' Title is limited to 200 characters only by the attribute; the setter ignores Nothing but not
    ''' the length.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)> _
    Public Property Title() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Title
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing then
                Dim Old As String = ItemModel.Title
                If ChangePropertyValue(ItemModel.Title, value, "Title") Then
                    RaisePropertyChanged("Title")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified("Title", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Title_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("Title", Description) Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty title hides the field; for example, Title = ""
                            ' returns False there and True in Edit or any other mode.
                            If Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property Title_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("Title")
            If TTT = "" Then TTT = "Enter Title"
            Return TTT
        End Get
    End Property
    ''' <summary>
    ''' VATCode is a non-nullable Guid like ServiceType; setting it marks the record as modified
    ''' even when the value is unchanged.
    ''' </summary>
    <VSEditor("tblProspectusItem", "VATCode")> _
    Public Property VATCode() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing then
                Dim Old As System.Guid = ItemModel.VATCode
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MODIFIED = True
                Call PropertyModified(Of System.Guid)("VATCode", Old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim Description AS String = ""
            If NOT UserGetLabelDsc("VATCode", Description) Then
                ' The caption text here has no space, unlike the spaced captions used for the
                ' other multi-word fields.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return Description
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End  Get
    End Property
    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim TTT = UserDefinedToolTip("VATCode")
            If TTT = "" Then TTT = "Enter VATCode"
            Return TTT
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Forwards to the parent collection. It returns Nothing whenever ParentCollection is Nothing,
    ''' for instance in design mode, where the constructor does not assign ParentListCollection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same null-guarded forwarding as ParentUpdateableViewModel, but to the collection's container
    ''' view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

#Region " Class Constructors "
    ''' <summary>
    ''' Attach decides whether the new row joins the collection's VmList and whether its later edits
    ''' flag the collection as modified.
    ''' </summary>
    Sub New(ParentCollection As ProspectusItem_SelectBySchoolProspectusViewModelCollection, Attach As Boolean)
        MyBase.New()
        If NOT Bootstrapper.IsDesignMode Then
            ' ParentListCollection must be assigned before Me.ParentCollection is read two lines
            ' down, because that property only casts this field; in the other order it would be
            ' Nothing.
            ParentListCollection = ParentCollection
            Attached = Attach
            ' In design mode neither the parent link nor Attached is set by this constructor, and
            ' the row is not added to any list.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so it is
        ' already in place when they are called.
        ItemTypeDsc = "ProspectusItem_SelectBySchoolProspectuss"
' Both calls run in design mode too, after any parent linkage and before any model is assigned to
' the new instance.
InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a sample row for designers: a fresh, empty collection and Attach True. If used
    ''' outside design mode, the row would add itself to that throwaway collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusItem_SelectBySchoolProspectusViewModel_DesignMode() As ProspectusItem_SelectBySchoolProspectusViewModel
        Get
            Dim VM As New ProspectusItem_SelectBySchoolProspectusViewModel(New ProspectusItem_SelectBySchoolProspectusViewModelCollection, True)
            Dim BL As New ProspectusItem_SelectBySchoolProspectusModel
            ' The empty model is assigned only after construction, so the constructor and its
            ' initialisation calls run while the instance has no model yet.
            VM.ItemModelBase = BL
            Return VM
        End Get
    End Property
#End Region

End Class
