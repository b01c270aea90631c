' Presents one contact activity item record for data binding. Each stored column gets a value
' property and three companions: a label, a visibility flag and a tooltip. Optional columns also
' get an IsChecked switch. Reads check design mode first, then the wrapped
' ContactActivityItemModel, then the LKContactActivityItemViewModel lookup keyed by column name,
' and otherwise return Nothing. Writes go through ChangePropertyValue on the model, then flag the
' model, the parent collection (when attached) and this view model as modified, and finally report
' the earlier value through PropertyModified. Every setter reads ItemModel before anything else,
' so ItemModel must be assigned before any value is written.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Backing store for ParentCollection; the property setter also copies it into the base class's
    ''' ParentListCollection, so the two references stay in step.
    ''' </summary>
    Private m_ParentCollection As ContactActivityItemViewModelCollection
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_Recipient_ContactLK As LKContactViewModel

    ''' <summary>
    ''' ChangePropertyValue receives an empty name here, so the change event is raised explicitly as
    ''' "ParentCollection" afterwards. The base ParentListCollection is updated only when the
    ''' reference actually changed; assigning the same collection again does nothing.
    ''' </summary>
    Property ParentCollection() As ContactActivityItemViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ContactActivityItemViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of the base ItemModelBase. DirectCast passes Nothing through unchanged, but a
    ''' base model of any other type throws InvalidCastException on read.
    ''' </summary>
    Property ItemModel As ContactActivityItemModel
        Get
            Return DirectCast(ItemModelBase, ContactActivityItemModel)
        End Get
        Set(value As ContactActivityItemModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Key column of the record. With no item model, the value comes from the lookup view model's
    ''' "ID" column, not from a column named after this property.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivityItem")>
    Property ContactActivityItem As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then Return ItemModel.ContactActivityItem
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives the value from before this assignment.
            Dim oldval = ItemModel.ContactActivityItem

            ' PropertyChanged is raised only when ChangePropertyValue reports a change, but the
            ' modified flags below are set on every assignment, including one that writes the same
            ' value back.
            If ChangePropertyValue(ItemModel.ContactActivityItem, value, "ContactActivityItem") Then
                RaisePropertyChanged("ContactActivityItem")
            End If
            ItemModel.MarkAsModified()

            ' Only an attached item pushes its modified state up to ParentCollection; a detached
            ' item marks only itself and its model.
            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("ContactActivityItem", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-supplied label wins when UserGetLabelDsc returns True and fills sLbl through its
    ''' ByRef argument. Otherwise the text comes from EnsembleViewModel.GetTextString under the
    ''' field key, with the English string as the default.
    ''' </summary>
    ReadOnly Property ContactActivityItem_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("ContactActivityItem", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("ContactActivityItem", "Contact Activity Item")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Maps the user visibility setting to a Boolean: Hide gives False, Show gives True,
    ''' ShowWithData gives True here, and any other enum value gives False. This field applies no
    ''' data check under ShowWithData.
    ''' </summary>
    ReadOnly Property ContactActivityItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty result from UserDefinedToolTip (in Visual Basic, Nothing also compares equal to "")
    ''' falls back to a generated "Enter &lt;field&gt;" prompt.
    ''' </summary>
    ReadOnly Property ContactActivityItem_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("ContactActivityItem")
            If sTip = "" Then
                sTip = "Enter ContactActivityItem"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read fallback and write sequence as ContactActivityItem, reading the lookup
    ''' column "ContactActivity".
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivity")>
    Property ContactActivity As Guid
        Get
            If Bootstrapper.isDesignMode Then 
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then 
                Return ItemModel.ContactActivity
            End If
            If LKContactActivityItemViewModel IsNot Nothing Then 
                Return LKContactActivityItemViewModel.GetValue(Of Guid)("ContactActivity")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' The write order is: change the model value, MarkAsModified on the model, flag the
            ' parent collection if attached, set Modified, then PropertyModified with the earlier
            ' value.
            Dim oldval = ItemModel.ContactActivity

            If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then
                RaisePropertyChanged("ContactActivity")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("ContactActivity", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' The label lookup is the same as for the other fields, keyed "ContactActivity" with default
    ''' text "Contact Activity".
    ''' </summary>
    ReadOnly Property ContactActivity_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("ContactActivity", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' ContactActivity is always shown under ShowWithData, even in ReadOnlyData view mode, because
    ''' no value test is made.
    ''' </summary>
    ReadOnly Property ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ReadOnly Property ContactActivity_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("ContactActivity")
            If sTip = "" Then
                sTip = "Enter ContactActivity"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Contact reference of the item. It is non-nullable, so both the model path and the lookup
    ''' path return a Guid value.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactID")>
    Property ContactID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then Return ItemModel.ContactID
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Guid)("ContactID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' The earlier ContactID is kept for PropertyModified before the model is changed.
            Dim oldval = ItemModel.ContactID

            If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("ContactID", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "ContactID", default text "Contact ID".
    ''' </summary>
    ReadOnly Property ContactID_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("ContactID", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' ContactID stays visible under ShowWithData regardless of view mode or value.
    ''' </summary>
    ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter ContactID" when no user tooltip is defined.
    ''' </summary>
    ReadOnly Property ContactID_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("ContactID")
            If sTip = "" Then
                sTip = "Enter ContactID"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Optional recipient reference. When an item model exists, its nullable value is returned as
    ''' it is, and a missing value returns Nothing without consulting the lookup view model. The
    ''' lookup is used only when there is no item model.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Recipient")>
    Property Recipient As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                If ItemModel.Recipient.HasValue Then
                    Return ItemModel.Recipient
                Else
                    Return Nothing
                End If
            End If
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Guid?)("Recipient")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here (unlike the string setters), so assigning Nothing clears
            ' the recipient and still runs the full modified sequence.
            Dim oldval = ItemModel.Recipient

            If ChangePropertyValue(ItemModel.Recipient, value, "Recipient") Then
                RaisePropertyChanged("Recipient")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("Recipient", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "Recipient", default text "Recipient".
    ''' </summary>
    ReadOnly Property Recipient_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("Recipient", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("Recipient", "Recipient")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Drives an optional-value checkbox. It reads True exactly when Recipient has a value.
    ''' Unchecking assigns Nothing through the Recipient setter, so the model and parent are marked
    ''' modified too. Checking leaves Recipient untouched, so the getter keeps returning False until
    ''' a Guid is assigned to Recipient.
    ''' </summary>
    Property Recipient_IsChecked() As Boolean
        Get
            Return Recipient.HasValue
        End Get
        Set(value As Boolean)
            Dim oldval = Recipient.HasValue
            If Not (value) Then
                Recipient = Nothing
            Else
            End If
            ' Recipient_Visible is re-raised because, in ReadOnlyData mode with ShowWithData, its
            ' result depends on whether Recipient has a value.
            RaisePropertyChanged("Recipient_IsChecked")
            RaisePropertyChanged("Recipient_Visible")
            PropertyModified("Recipient_IsChecked", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Under ShowWithData in ReadOnlyData view mode, an empty recipient hides the field. For
    ''' example, with Recipient = Nothing and ViewMode = ReadOnlyData the result is False; in any
    ''' other view mode it is True.
    ''' </summary>
    ReadOnly Property Recipient_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                        If Recipient Is Nothing Then Return False
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter Recipient".
    ''' </summary>
    ReadOnly Property Recipient_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("Recipient")
            If sTip = "" Then
                sTip = "Enter Recipient"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 512 is declared on the attribute; neither the getter nor the setter here
    ''' checks or trims the length.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Property ToAddress As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ToAddress Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.ToAddress
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of String)("ToAddress")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is silently ignored, so this property cannot clear ToAddress to
            ' Nothing; assigning "" is the way to empty it. An ignored assignment marks nothing as
            ' modified.
            If value Is Nothing Then Exit Property
            Dim oldval = ItemModel.ToAddress

            If ChangePropertyValue(ItemModel.ToAddress, value, "ToAddress") Then
                RaisePropertyChanged("ToAddress")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("ToAddress", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "ToAddress", default text "To Address".
    ''' </summary>
    ReadOnly Property ToAddress_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("ToAddress", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("ToAddress", "To Address")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' In ReadOnlyData mode with ShowWithData, an empty address hides the field. Because "" also
    ''' equals Nothing in Visual Basic, an address that was never set is hidden as well.
    ''' </summary>
    ReadOnly Property ToAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                        If ToAddress = "" Then Return False
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter ToAddress".
    ''' </summary>
    ReadOnly Property ToAddress_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("ToAddress")
            If sTip = "" Then
                sTip = "Enter ToAddress"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Long text column that is loaded on demand rather than with the rest of the record.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Property Annotation As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Annotation Value)"

            If ItemModel IsNot Nothing Then
                ' For an item that is not IsNew, the first read calls ReadAnnotation, unless the
                ' model already reports the value as read or a read in progress. The _Reading
                ' check keeps a load that is under way from starting another. New items never
                ' trigger a load and return whatever the model holds.
                If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.IsNew AndAlso ItemModel.Annotation_Read = False AndAlso ItemModel.Annotation_Reading = False Then ReadAnnotation()
                Return ItemModel.Annotation
            End If
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of String)("Annotation")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            ' oldval reads the model field directly, not through the Annotation getter, so no lazy
            ' load is started by a write and the earlier value is whatever the model currently
            ' holds.
            Dim oldval = ItemModel.Annotation

            If ChangePropertyValue(ItemModel.Annotation, value, "Annotation") Then
                RaisePropertyChanged("Annotation")
            End If
            ' Annotation_Modified is set on every non-Nothing assignment, even when the text is
            ' unchanged, alongside the general MarkAsModified.
            ItemModel.Annotation_Modified = True
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("Annotation", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "Annotation", default text "Annotation".
    ''' </summary>
    ReadOnly Property Annotation_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("Annotation", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("Annotation", "Annotation")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' The ReadOnlyData check goes through the Annotation getter, so evaluating visibility can
    ''' itself trigger the lazy ReadAnnotation load for a stored item.
    ''' </summary>
    ReadOnly Property Annotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Annotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                        If Annotation = "" Then Return False
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter Annotation".
    ''' </summary>
    ReadOnly Property Annotation_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("Annotation")
            If sTip = "" Then
                sTip = "Enter Annotation"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Second lazily loaded long text column; it uses its own _Read, _Reading and _Modified flags
    ''' on the model, independent of those for Annotation.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Property SubstitutionValues As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SubstitutionValues Value)"

            If ItemModel IsNot Nothing Then
                ' The load conditions mirror Annotation: not IsNew, not yet read and not currently
                ' reading. Only then does ReadSubstitutionValues run before the model value is
                ' returned.
                If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.IsNew AndAlso ItemModel.SubstitutionValues_Read = False AndAlso ItemModel.SubstitutionValues_Reading = False Then ReadSubstitutionValues()
                Return ItemModel.SubstitutionValues
            End If
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of String)("SubstitutionValues")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before anything is marked, as with the other string
            ' setters.
            If value Is Nothing Then Exit Property
            Dim oldval = ItemModel.SubstitutionValues

            If ChangePropertyValue(ItemModel.SubstitutionValues, value, "SubstitutionValues") Then
                RaisePropertyChanged("SubstitutionValues")
            End If
            ' SubstitutionValues_Modified is raised unconditionally, together with MarkAsModified.
            ItemModel.SubstitutionValues_Modified = True
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("SubstitutionValues", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "SubstitutionValues", default text "Substitution Values".
    ''' </summary>
    ReadOnly Property SubstitutionValues_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("SubstitutionValues", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Reading SubstitutionValues here can start its lazy load when the item is stored and the view
    ''' is ReadOnlyData with ShowWithData.
    ''' </summary>
    ReadOnly Property SubstitutionValues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                        If SubstitutionValues = "" Then Return False
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter SubstitutionValues".
    ''' </summary>
    ReadOnly Property SubstitutionValues_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("SubstitutionValues")
            If sTip = "" Then
                sTip = "Enter SubstitutionValues"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Integer column. In design mode the getter returns 1. With neither a model nor a lookup view
    ''' model, Return Nothing yields 0 for an Integer.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkType")>
    Property LinkType As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1

            If ItemModel IsNot Nothing Then Return ItemModel.LinkType
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Integer)("LinkType")
            Return Nothing
        End Get
        Set(value As Integer)
            ' The earlier LinkType is captured for PropertyModified before the model changes.
            Dim oldval = ItemModel.LinkType

            If ChangePropertyValue(ItemModel.LinkType, value, "LinkType") Then
                RaisePropertyChanged("LinkType")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("LinkType", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "LinkType", default text "Link Type".
    ''' </summary>
    ReadOnly Property LinkType_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("LinkType", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("LinkType", "Link Type")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' A LinkType of 0 counts as empty: in ReadOnlyData mode with ShowWithData it hides the field.
    ''' For example, LinkType = 0 gives False and LinkType = 1 gives True.
    ''' </summary>
    ReadOnly Property LinkType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                        If LinkType = 0 Then Return False
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter LinkType".
    ''' </summary>
    ReadOnly Property LinkType_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("LinkType")
            If sTip = "" Then
                sTip = "Enter LinkType"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Optional link reference, read the same way as Recipient: when a model exists, its nullable
    ''' value is returned directly and the lookup is never consulted.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkID")>
    Property LinkID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                If ItemModel.LinkID.HasValue Then
                    Return ItemModel.LinkID
                Else
                    Return Nothing
                End If
            End If
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Guid?)("LinkID")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is allowed and clears LinkID, running the same modified sequence as a real
            ' value.
            Dim oldval = ItemModel.LinkID

            If ChangePropertyValue(ItemModel.LinkID, value, "LinkID") Then
                RaisePropertyChanged("LinkID")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("LinkID", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "LinkID", default text "Link ID".
    ''' </summary>
    ReadOnly Property LinkID_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("LinkID", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("LinkID", "Link ID")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion of LinkID. It is True while LinkID has a value. Unchecking clears LinkID
    ''' through its setter; checking changes nothing, so the box reads False again until a Guid is
    ''' assigned.
    ''' </summary>
    Property LinkID_IsChecked() As Boolean
        Get
            Return LinkID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldval = LinkID.HasValue
            If Not (value) Then
                LinkID = Nothing
            Else
            End If
            ' LinkID_Visible is refreshed as well, since its ReadOnlyData result depends on LinkID
            ' having a value.
            RaisePropertyChanged("LinkID_IsChecked")
            RaisePropertyChanged("LinkID_Visible")
            PropertyModified("LinkID_IsChecked", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' In ReadOnlyData mode with ShowWithData, a LinkID of Nothing hides the field.
    ''' </summary>
    ReadOnly Property LinkID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                        If LinkID Is Nothing Then Return False
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter LinkID".
    ''' </summary>
    ReadOnly Property LinkID_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("LinkID")
            If sTip = "" Then
                sTip = "Enter LinkID"
            End If
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean column. In design mode the Integer 0 is converted to False. With neither a model nor
    ''' a lookup, Return Nothing also yields False.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "CCopy")>
    Property CCopy As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return 0

            If ItemModel IsNot Nothing Then Return ItemModel.CCopy
            If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Boolean)("CCopy")
            Return Nothing
        End Get
        Set(value As Boolean)
            ' The earlier flag is captured for PropertyModified before ChangePropertyValue runs.
            Dim oldval = ItemModel.CCopy

            If ChangePropertyValue(ItemModel.CCopy, value, "CCopy") Then
                RaisePropertyChanged("CCopy")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified() = True
            End If
            Modified = True

            PropertyModified("CCopy", oldval, True)
        End Set
    End Property

    ''' <summary>
    ''' Label key "CCopy"; the default text is the same string.
    ''' </summary>
    ReadOnly Property CCopy_Label As String
        Get
            Dim sLbl As String = ""
            If Not UserGetLabelDsc("CCopy", sLbl) Then
                sLbl = EnsembleViewModel.GetTextString("CCopy", "CCopy")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' CCopy is shown under ShowWithData in every view mode, since False is not treated as missing
    ''' data.
    ''' </summary>
    ReadOnly Property CCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWithData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyData Then
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to "Enter CCopy".
    ''' </summary>
    ReadOnly Property CCopy_ToolTip As String
        Get
            Dim sTip As String = UserDefinedToolTip("CCopy")
            If sTip = "" Then
                sTip = "Enter CCopy"
            End If
            Return sTip
        End Get
    End Property

End Class
