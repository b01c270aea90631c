' Presents one query-favourite record, a QueryFavouriteModel holding a QueryFavourite key, a
' QueryID and a UserID, to a bound user interface. Each column gets a label, a visibility flag and
' a tooltip, and read-only fields are taken from lookup entries for the linked query and user.
' Each editable setter writes through to ItemModel and sets dirty flags on the model, on this item
' and, when attached, on the parent QueryFavouriteViewModelCollection, which also supplies the
' QueryLK and UserLK lists shared by its items. GetItemAsync loads lookups only for an item
' without a collection, then fetches through QueryFavouriteProxy, runs the linked-table and
' after-get hooks, and clears Modified last. SaveDataAsync runs the before hook, the proxy update
' and the after hook in that order, and stops at the first failure. LoadLookupsAsync fetches both
' lookup lists only while LookupsLoaded is False, then raises notifications for the properties
' that depend on them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class QueryFavouriteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Narrows the base ParentListCollection to this item's collection type. It is Nothing when the
    ''' item was built without a collection, and RootViewModel and the QueryLK and UserLK getters
    ''' test for that before use.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection() As QueryFavouriteViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed view of ItemModelBase: the getter returns the base value as a QueryFavouriteModel and
    ''' the setter stores the model straight into ItemModelBase, so both names refer to the same
    ''' object.
    ''' </summary>
    Public Overloads Property ItemModel() As QueryFavouriteModel
        Get
            Return ItemModelBase
        End Get
        Set
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the favourite record, tied by the VSEditor attribute to column QueryFavourite of
    ''' tblQueryFavourite. GetItemAsync without an ID fetches by this value.
    ''' </summary>
    <VSEditor("tblQueryFavourite", "QueryFavourite")> _
     Public Property QueryFavourite() As Guid
        Get
        
            ' This initial value is returned unchanged when no model is loaded. Design mode
            ' returns the same value before ItemModel is read at all.
            Dim ReturnValue as Guid = New Guid("00000000-0000-0000-0000-000000000000")
            If Bootstrapper.IsDesignMode Then
                ReturnValue = new Guid("00000000-0000-0000-0000-000000000000")
                Return ReturnValue
            End If

            If ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.QueryFavourite
            End If

            Return ReturnValue
        End Get

        Set(value As Guid)
            ' With no model the assignment is dropped silently: no notification, no dirty flags
            ' and no PropertyModified call.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' Captured before ChangePropertyValue runs, because that call receives
            ' ItemModel.QueryFavourite and the value read afterwards may already be the new one.
            ' PropertyModified needs the value from before the change.
            Dim OldValue As Guid = ItemModel.QueryFavourite
            ' PropertyChanged is raised only when ChangePropertyValue returns True. The dirty-flag
            ' steps below run on every call that gets past the model check, even when the same
            ' value is assigned again.
            If MyBase.ChangePropertyValue(ItemModel.QueryFavourite, value, "QueryFavourite") Then
                RaisePropertyChanged("QueryFavourite")
            End If

            ItemModel.MarkAsModified()
            ' Attached items also set their collection's Modified flag, so that flag reflects
            ' edits to any attached item; a detached item leaves the collection's flag as it was.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            ' Called after all three flags are set, so PropertyModified handlers run with the item
            ' already marked modified, and they receive the column name, the old value and True.
            PropertyModified("QueryFavourite", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User code gets first say through UserGetLabelDsc, which supplies UserCodeReturnValue when it
    ''' returns True. Otherwise the text comes from XperiosLanguage with key QueryFavourite and
    ''' English fallback Query Favourite.
    ''' </summary>
    Public ReadOnly Property QueryFavourite_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryFavourite", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QueryFavourite", "Query Favourite")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Follows UserCodeCheckVisibility: Hide gives False and Show gives True. Notspecified gives
    ''' True in Standard and in every other view mode, so without user code the key column is shown.
    ''' </summary>
    Public ReadOnly Property QueryFavourite_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "QueryFavourite") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases, and that hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is tried first. An empty result falls back to the language string
    ''' QueryFavourite_ToolTip, and so does Nothing, because VB string equality treats Nothing as
    ''' "".
    ''' </summary>
    Public ReadOnly Property QueryFavourite_ToolTip() As String
        Get
            Dim CheckTip As String = UserDefinedToolTip("QueryFavourite")

            If CheckTip = "" Then
                CheckTip = XperiosLanguage.GetLanguageString("QueryFavourite_ToolTip", "Enter Query Favourite") 
            End If

            Return CheckTip
        End Get
    End Property

    ''' <summary>
    ''' Query side of the record, tied to column QueryID of tblQueryFavourite. The QueryID_*
    ''' properties further down read their values through QueryID_QueryLK, not through this key
    ''' directly.
    ''' </summary>
    <VSEditor("tblQueryFavourite", "QueryID")> _
    Public Property QueryID() As Guid
        Get

            Dim ReturnValue As Guid = New Guid("00000000-0000-0000-0000-000000000000")
            ' Design mode short-circuits before ItemModel is read, as in QueryFavourite, and
            ' returns the same initial value.
            If Bootstrapper.IsDesignMode Then
                ReturnValue = New Guid("00000000-0000-0000-0000-000000000000")
                Return ReturnValue
            End If

            If ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.QueryID
            End If

            Return ReturnValue
        End Get

        Set(value As Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' Old value kept for PropertyModified, captured before ChangePropertyValue can alter
            ' the model.
            Dim OldValue As Guid = ItemModel.QueryID
            If MyBase.ChangePropertyValue(ItemModel.QueryID, value, "QueryID") Then
                RaisePropertyChanged("QueryID")
                ' Also notifies QueryID_QueryIDLK, so anything bound to that name re-reads it
                ' whenever the key really changes.
                RaisePropertyChanged("QueryID_QueryIDLK")
            End If

            ' Model, item and collection flags are set even when ChangePropertyValue reported no
            ' change.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("QueryID", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Both the user-code key and the language key are QueryID, and the default text is Query ID.
    ''' </summary>
    Public ReadOnly Property QueryID_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as QueryFavourite: without user code the QueryID column is visible in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property QueryID_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "QueryID") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to language key QueryID_ToolTip when user code gives an empty tip or Nothing.
    ''' </summary>
    Public ReadOnly Property QueryID_ToolTip() As String
        Get
            Dim CheckTip As String = UserDefinedToolTip("QueryID")

            If CheckTip = "" Then
                CheckTip = XperiosLanguage.GetLanguageString("QueryID_ToolTip", "Enter Query ID") 
            End If

            Return CheckTip
        End Get
    End Property

    ''' <summary>
    ''' User side of the record, tied to column UserID of tblQueryFavourite. The UserID_* properties
    ''' below read user and contact columns through UserID_UserLK.
    ''' </summary>
    <VSEditor("tblQueryFavourite", "UserID")> _
    Public Property UserID() As Guid
        Get

            Dim ReturnValue As Guid = New Guid("00000000-0000-0000-0000-000000000000")
            If Bootstrapper.IsDesignMode Then
                ReturnValue = New Guid("00000000-0000-0000-0000-000000000000")
                Return ReturnValue
            End If

            If ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.UserID
            End If

            Return ReturnValue
        End Get

        Set(value As Guid)
            ' As with the other keys, a missing model drops the assignment with no flags set.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim OldValue As Guid = ItemModel.UserID
            If MyBase.ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
                RaisePropertyChanged("UserID")
                ' Also notifies UserID_UserIDLK, so bindings on that name re-read after a real
                ' change to the key.
                RaisePropertyChanged("UserID_UserIDLK")
            End If

            ' Model, item and collection flags are set on every assignment that reaches this
            ' point, changed or not.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("UserID", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User-code key and language key are both UserID, with default text User ID.
    ''' </summary>
    Public ReadOnly Property UserID_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Without user code the UserID column is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property UserID_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "UserID") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to language key UserID_ToolTip when user code returns an empty tip or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_ToolTip() As String
        Get
            Dim CheckTip As String = UserDefinedToolTip("UserID")

            If CheckTip = "" Then
                CheckTip = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID") 
            End If

            Return CheckTip
        End Get
    End Property

    ''' <summary>
    ''' Walks up through the parent collection to its root. An item with no collection returns
    ''' Nothing instead of dereferencing a missing collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Wires the item to its collection, model and optional lookup view model before
    ''' InitialiseViewModel runs, so initialisation sees every field already set.
    ''' </summary>
    Public Sub New(ParentCollection As QueryFavouriteViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False) 
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection. With no collection the
        ' null-conditional operator yields Nothing.
        Me.ParentViewModel = If(ParentCollection?.ParentViewModel, Nothing)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached decides whether setters propagate Modified to the collection. With Attach True
        ' the constructor also registers the item in the collection's VmList.
        Me.Attached = Attach

        MyBase.ComplexViewModel = ComplexViewModel

        If Attach = True Then        
            ' Registration happens inside the constructor, before ItemTypeDsc is set and before
            ' InitialiseViewModel runs, so the collection already lists the item during
            ' initialisation.
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set before InitialiseViewModel so initialisation can read the type description.
        Me.ItemTypeDsc = "QueryFavourites"
        InitialiseViewModel() 
    End Sub

#End Region

#Region "Linked Tables"
    
    ''' <summary>
    ''' Local storage for the query lookup list. The QueryLK getter reads it only when the item has
    ''' no parent collection, and m_UserLK plays the same role for users.
    ''' </summary>
    Private m_QueryLK As List(Of LKQueryViewModel)  = Nothing
    Private m_UserLK As List(Of LKUserViewModel)  = Nothing
    Private m_QueryID_QueryLK As LKQueryViewModel
    Private m_UserID_UserLK As LKUserViewModel

    ''' <summary>
    ''' The list of LK Values for Query
    ''' Collection is common to all item view models in the collection
    ''' </summary>
    Public Property QueryLK() As List (Of LKQueryViewModel)
        Get
            ' Items with a collection read the collection's list, so every item of that collection
            ' sees the same list. While a collection exists, the local field is not returned.
            If ParentCollection IsNot Nothing Then 
                Return ParentCollection.QueryLK
            End If

            Return  m_QueryLK
        End Get
        Set
            ' The setter passes the local field to ChangePropertyValue, never the collection's
            ' list, and notifies the name Query when that call returns True.
            If MyBase.ChangePropertyValue(m_QueryLK, value, "") Then
                RaisePropertyChanged("Query")
            End If
        End Set
    End Property 

    ''' <summary>
    ''' Get Query from Lookup List (QueryLK Property)
    ''' Takes into account current QueryID even if an expired record
    ''' </summary>
    Public ReadOnly Property AvailableQueryLK() As List(Of LKQueryViewModel)
        Get
            ' Prefers the base class's GetAvailableLK for this lookup type. Only when that returns
            ' Nothing does it fall back to filtering QueryLK through FilterLookup under the name
            ' Query.
            Dim AvailableLKList As IEnumerable(Of LKQueryViewModel) = MyBase.GetAvailableLK(Of LKQueryViewModel)()
            
            If AvailableLKList IsNot Nothing Then
                ' ToList materialises the sequence, so the binding gets a List, and each read of
                ' this property builds a new one.
                Return AvailableLKList.tolist  
            Else if QueryLK IsNot Nothing Then
                Return FilterLookup(Of LKQueryViewModel)("Query", QueryLK)  
            End If

            ' Nothing when neither source has a list, for example on an item without a collection
            ' before LoadLookupsAsync has run, since m_QueryLK starts as Nothing.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The list of LK Values for User
    ''' Collection is common to all item view models in the collection
    ''' </summary>
    Public Property UserLK() As List (Of LKUserViewModel)
        Get
            ' As with QueryLK, the collection's user list wins whenever a parent collection
            ' exists.
            If ParentCollection IsNot Nothing Then 
                Return ParentCollection.UserLK
            End If

            Return  m_UserLK
        End Get
        Set
            ' Hands m_UserLK to ChangePropertyValue and notifies the name User when that call
            ' returns True.
            If MyBase.ChangePropertyValue(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property 

    ''' <summary>
    ''' Get User from Lookup List (UserLK Property)
    ''' Takes into account current UserID even if an expired record
    ''' </summary>
    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            ' Same preference order as AvailableQueryLK: base GetAvailableLK first, then UserLK
            ' filtered by FilterLookup under the name User.
            Dim AvailableLKList As IEnumerable(Of LKUserViewModel) = MyBase.GetAvailableLK(Of LKUserViewModel)()
            
            If AvailableLKList IsNot Nothing Then
                Return AvailableLKList.tolist  
            Else if UserLK IsNot Nothing Then
                Return FilterLookup(Of LKUserViewModel)("User", UserLK)  
            End If

            ' Nothing when neither GetAvailableLK nor UserLK supplies a list.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Access QueryDsc from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "QueryDsc",  MaxLength:=100)> _
    Public ReadOnly Property QueryID_QueryDsc() as String
        Get
            ' Design mode returns placeholder text. At run time the description comes from
            ' QueryID_QueryLK, and the null-conditional returns Nothing when no lookup entry is
            ' linked.
            If Bootstrapper.IsDesignMode Then
                Return "(QueryDsc Value)"
            Else
                Return QueryID_QueryLK?.QueryDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code is asked for the key QueryID_QueryDsc, while the language lookup uses the bare
    ''' column name QueryDsc with default text Query, so the translation is keyed by column rather
    ''' than by this property.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryDsc_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_QueryDsc", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QueryDsc", "Query")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified in Standard view mode, the description is hidden when empty. Because VB's
    ''' = treats Nothing as "", a missing lookup entry also hides it. Other view modes show it
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryDsc_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If QueryID_QueryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access QueryFullDsc from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "QueryFullDsc",  MaxLength:=4000)> _
    Public ReadOnly Property QueryID_QueryFullDsc() as String
        Get
            ' Full description of the linked query, up to 4000 characters per the attribute. It is
            ' Nothing when QueryID_QueryLK is Nothing and a placeholder in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(QueryFullDsc Value)"
            Else
                Return QueryID_QueryLK?.QueryFullDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language fallback uses key QueryFullDsc with text Query Full.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryFullDsc_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_QueryFullDsc", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QueryFullDsc", "Query Full")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the full description is empty or Nothing, and shown in
    ''' other modes.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryFullDsc_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If QueryID_QueryFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Share from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "Share")> _
    Public ReadOnly Property QueryID_Share() as Boolean
        Get
            ' Design mode returns False. At run time Share is read from the linked query entry.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return QueryID_QueryLK?.Share
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key Share, default text Share.
    ''' </summary>
    Public ReadOnly Property QueryID_Share_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_Share", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Share", "Share")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, Share has no emptiness test: with Notspecified it is shown in every
    ''' view mode whatever its value.
    ''' </summary>
    Public ReadOnly Property QueryID_Share_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "QueryID_Share") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access QueryType from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "QueryType")> _
    Public ReadOnly Property QueryID_QueryType() as Integer
        Get
            ' Design mode returns 1, which QueryID_QueryType_Formatted turns into General Query.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' At run time QueryType is read from QueryID_QueryLK.
                Return QueryID_QueryLK?.QueryType
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code through UserGetFormattedValue wins when it returns True. Otherwise 1, 2 and 3 map
    ''' to General Query, Report and Marketing List, and any other number, such as 0 or 4, gives an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Formatted() as String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetFormattedValue("QueryID_QueryType", UserCodeReturnValue) Then
                Select Case QueryID_QueryType
                    Case 1
                        UserCodeReturnValue = "General Query"
                        Return UserCodeReturnValue
                    Case 2
                        UserCodeReturnValue = "Report"
                        Return UserCodeReturnValue
                    Case 3
                        UserCodeReturnValue = "Marketing List"
                        Return UserCodeReturnValue
                End Select
                Return ""
            End If
            
            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Language fallback uses key QueryType with text Query Type.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_QueryType", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QueryType", "Query Type")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' In Standard view mode a QueryType of 0 hides the field; 0 also has no text in
    ''' QueryID_QueryType_Formatted. Other view modes show the field for any value.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard then
                        If QueryID_QueryType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


        ''' <summary>
        ''' Visibility of the General Query option. Unlike the field itself it ignores view mode and
        ''' current value: with Notspecified it is True, and only user code returning Hide removes
        ''' it.
        ''' </summary>
        Public ReadOnly Property QueryID_QueryType_General_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_General")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Report option, with user-code key QueryID_QueryType_Report.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Report_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_Report")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Marketing List option, with user-code key QueryID_QueryType_MarketingList.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_MarketingList_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_MarketingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Tags from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "Tags",  MaxLength:=4000)> _
    Public ReadOnly Property QueryID_Tags() as String
        Get
            ' Tags text from the linked query entry, up to 4000 characters per the attribute, or
            ' Nothing when no entry is linked.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Return QueryID_QueryLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_Tags_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_Tags", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the tags are empty or Nothing, and shown in other modes.
    ''' </summary>
    Public ReadOnly Property QueryID_Tags_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If QueryID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Author from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "Author",  MaxLength:=128)> _
    Public ReadOnly Property QueryID_Author() as String
        Get
            ' Author name from the linked query entry, with a placeholder in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(Author Value)"
            Else
                Return QueryID_QueryLK?.Author
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_Author_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_Author", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Author", "Author")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same emptiness rule as the other text fields: with Notspecified, an empty or missing author
    ''' is hidden only in Standard view mode.
    ''' </summary>
    Public ReadOnly Property QueryID_Author_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Author")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If QueryID_Author = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access QuerySQL from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "QuerySQL",  MaxLength:=10000)> _
    Public ReadOnly Property QueryID_QuerySQL() as String
        Get
            ' SQL text from the linked query entry, up to 10000 characters per the attribute.
            ' Design mode returns a placeholder instead.
            If Bootstrapper.IsDesignMode Then
                Return "(QuerySQL Value)"
            Else
                Return QueryID_QueryLK?.QuerySQL
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySQL_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySQL", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QuerySQL", "Query SQL")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' A query with no SQL text, or no linked entry, shows no SQL field in Standard view mode
    ''' unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySQL_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If QueryID_QuerySQL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access QuerySection from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "QuerySection")> _
    Public ReadOnly Property QueryID_QuerySection() as Integer
        Get
            ' Design mode returns 0, which QueryID_QuerySection_Formatted shows as System and
            ' which QueryID_QuerySection_Visible hides in Standard view mode.
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Return QueryID_QueryLK?.QuerySection
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code through UserGetFormattedValue wins when it returns True. Otherwise each section
    ''' number from 0 to 14 maps to a fixed English name, for example 1 gives Finance and 10 gives
    ''' CRM.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Formatted() as String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetFormattedValue("QueryID_QuerySection", UserCodeReturnValue) Then
                ' Case order has no effect, because Select Case compares by value: 10 to 14 being
                ' listed before 2 changes nothing, 12 still gives Teachers and 7 gives Exam
                ' Sessions.
                Select Case QueryID_QuerySection
                    Case 0
                        UserCodeReturnValue = "System"
                        Return UserCodeReturnValue
                    Case 1
                        UserCodeReturnValue = "Finance"
                        Return UserCodeReturnValue
                    Case 10
                        UserCodeReturnValue = "CRM"
                        Return UserCodeReturnValue
                    Case 11
                        UserCodeReturnValue = "Pupils"
                        Return UserCodeReturnValue
                    Case 12
                        UserCodeReturnValue = "Teachers"
                        Return UserCodeReturnValue
                    Case 13
                        UserCodeReturnValue = "Resources"
                        Return UserCodeReturnValue
                    Case 14
                        UserCodeReturnValue = "Schools"
                        Return UserCodeReturnValue
                    Case 2
                        UserCodeReturnValue = "Consultation"
                        Return UserCodeReturnValue
                    Case 3
                        UserCodeReturnValue = "Contacts"
                        Return UserCodeReturnValue
                    Case 4
                        UserCodeReturnValue = "Debtors"
                        Return UserCodeReturnValue
                    Case 5
                        UserCodeReturnValue = "Events"
                        Return UserCodeReturnValue
                    Case 6
                        UserCodeReturnValue = "Auditions"
                        Return UserCodeReturnValue
                    Case 7
                        UserCodeReturnValue = "Exam Sessions"
                        Return UserCodeReturnValue
                    Case 8
                        UserCodeReturnValue = "Study"
                        Return UserCodeReturnValue
                    Case 9
                        UserCodeReturnValue = "Groups"
                        Return UserCodeReturnValue
                End Select
                ' Any number outside 0 to 14, such as 15 or -1, yields an empty string.
                Return ""
            End If
            
            Return UserCodeReturnValue
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySection", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QuerySection", "Query Section")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' In Standard view mode a section of 0 hides the field. Since 0 maps to System, a query in the
    ''' System section shows no section field there unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard then
                        If QueryID_QuerySection = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


        ''' <summary>
        ''' Visibility of the System option. It ignores view mode and value, so with Notspecified it
        ''' is True.
        ''' </summary>
        Public ReadOnly Property QueryID_QuerySection_System_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_System")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Finance option, user-code key QueryID_QuerySection_Finance, shown unless user code returns
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Finance_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Finance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' CRM option, same rule.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_CRM_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_CRM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pupils option, same rule.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Pupils_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Teachers_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Teachers")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Resources_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Resources")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Schools_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Schools")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Consultation_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Consultation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Contacts_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Contacts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Debtors_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Debtors")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Events_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Auditions_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The user-code key spells ExamsSessions, while the display text for 7 is Exam Sessions. User
    ''' code must match this exact key to hide the option.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_ExamsSessions_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_ExamsSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Study_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Groups option, the last of fifteen option flags, one for each section number that
    ''' QueryID_QuerySection_Formatted maps.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Groups_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access QuerySubSection from tblQuery linked to QueryID
    ''' </summary>
    <VSEditor("tblQuery", "QuerySubSection",  MaxLength:=128)> _
    Public ReadOnly Property QueryID_QuerySubSection() as String
        Get
            ' Sub-section text of the linked query, up to 128 characters per the attribute, or
            ' Nothing when no entry is linked.
            If Bootstrapper.IsDesignMode Then
                Return "(QuerySubSection Value)"
            Else
                Return QueryID_QueryLK?.QuerySubSection
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySubSection_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySubSection", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("QuerySubSection", "Query Sub Section")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the sub-section is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySubSection_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySubSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If QueryID_QuerySubSection = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Language key Archive is also used by UserID_Archive_Label, so both labels show the same
    ''' translated text unless user code answers for QueryID_Archive or UserID_Archive.
    ''' </summary>
    Public ReadOnly Property QueryID_Archive_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("QueryID_Archive", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified this is True in every view mode.
    ''' </summary>
    Public ReadOnly Property QueryID_Archive_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "QueryID_Archive") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Access EmailSignature from tblUser linked to UserID
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature",  MaxLength:=10000)> _
    Public ReadOnly Property UserID_EmailSignature() as String
        Get
            ' Email signature from the linked user entry, up to 10000 characters per the
            ' attribute.
            If Bootstrapper.IsDesignMode Then
                Return "(EmailSignature Value)"
            Else
                Return UserID_UserLK?.EmailSignature
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_EmailSignature", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the signature is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_EmailSignature_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_EmailSignature = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access LicenceAllocated from tblUser linked to UserID
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")> _
    Public ReadOnly Property UserID_LicenceAllocated() as Boolean
        Get
            ' Design mode returns False. At run time the flag is read from UserID_UserLK.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return UserID_UserLK?.LicenceAllocated
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_LicenceAllocated_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_LicenceAllocated", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode with Notspecified, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property UserID_LicenceAllocated_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "UserID_LicenceAllocated") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Theme from tblUser linked to UserID
    ''' </summary>
    <VSEditor("tblUser", "Theme",  MaxLength:=50)> _
    Public ReadOnly Property UserID_Theme() as String
        Get
            ' Theme name from the linked user entry, up to 50 characters per the attribute.
            If Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            Else
                Return UserID_UserLK?.Theme
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Theme", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the theme is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_Theme_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_Theme = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access WorkEmail from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail",  MaxLength:=100)> _
    Public ReadOnly Property UserID_WorkEmail() as String
        Get
            ' The attribute names tblContact, but the value is read through UserID_UserLK, the
            ' same user lookup entry that supplies the tblUser columns above.
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return UserID_UserLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_WorkEmail", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the work email is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_WorkEmail_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Email from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "Email",  MaxLength:=100)> _
    Public ReadOnly Property UserID_Email() as String
        Get
            ' Email from the contact columns carried by the user lookup entry.
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return UserID_UserLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Email", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same emptiness rule as WorkEmail.
    ''' </summary>
    Public ReadOnly Property UserID_Email_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Title from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "Title",  MaxLength:=10)> _
    Public ReadOnly Property UserID_Title() as String
        Get
            ' Title, at most 10 characters per the attribute, from the user lookup entry.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return UserID_UserLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Title", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the title is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_Title_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access FirstName from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "FirstName",  MaxLength:=30)> _
    Public ReadOnly Property UserID_FirstName() as String
        Get
            ' First name, at most 30 characters, from the user lookup entry.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return UserID_UserLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_FirstName", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the first name is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_FirstName_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access LastName from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "LastName",  MaxLength:=30)> _
    Public ReadOnly Property UserID_LastName() as String
        Get
            ' Last name, at most 30 characters, from the user lookup entry.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return UserID_UserLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_LastName", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when the last name is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_LastName_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access Mobile1 from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "Mobile1",  MaxLength:=20)> _
    Public ReadOnly Property UserID_Mobile1() as String
        Get
            ' Mobile1, at most 20 characters, from the user lookup entry.
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return UserID_UserLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Mobile1", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Standard view mode when Mobile1 is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_Mobile1_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        If UserID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access ZendevioContactID from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public ReadOnly Property UserID_ZendevioContactID() as Guid?
        Get
            ' A nullable Guid. Design mode returns a Guid that is not Nothing, so the visibility
            ' check below shows the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000" )
            Else
                Return UserID_UserLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_ZendevioContactID", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        ' Tested with Is Nothing rather than "" because the value is a nullable
                        ' Guid. A user entry without this id, or no linked user entry at all,
                        ' hides the field in Standard view mode.
                        If UserID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Access BlockAllCommunication from tblContact linked to UserID
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
    Public ReadOnly Property UserID_BlockAllCommunication() as Boolean
        Get
            ' Design mode returns False. At run time the flag is read from the user lookup entry.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return UserID_UserLK?.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_BlockAllCommunication", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode with Notspecified, like the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property UserID_BlockAllCommunication_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "UserID_BlockAllCommunication") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Shares language key Archive with QueryID_Archive_Label; the user-code key UserID_Archive
    ''' lets the two labels differ.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Label() As String
        Get
            Dim UserCodeReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Archive", UserCodeReturnValue) Then
                UserCodeReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return UserCodeReturnValue
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified this is True in every view mode.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Visible() as Boolean
        Get
            Select Case UserCodeCheckVisibility( "UserID_Archive") 
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.Standard Then
                        Return True
                    Else 
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region    

#Region "Public Functions "

    ''' <summary>
    ''' Fetches only when no model is held. Otherwise it returns a default ServerReplyContext
    ''' without a server call, so repeated calls after a load do not reload.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        'Allows for the viewmodel to load the related model from the db 

        If ItemModel Is Nothing Then Return Await GetItemAsync()
       
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Reloads by the current QueryFavourite key and passes the mask through. With no model loaded,
    ''' that key is the getter's fallback value.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Return Await GetItemAsync(QueryFavourite, IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Fetches the record with the given ID, replaces ItemModel on success and leaves the item
    ''' unmodified afterwards.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before any early return, so UpdateRequiredAsync and the hooks see the requested
        ' mask.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports False, the item is left as it is and a default reply is
        ' returned; no lookups, hooks or fetch run.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()

        ' Only an item without a collection loads lookups here, because items in a collection read
        ' QueryLK and UserLK from it. LoadLookupsAsync returns True, so LookupsLoaded ends up
        ' True.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' BeforeGetItem runs after any lookup load and before the proxy call.
        Call BeforeGetItem()

        ' A new proxy is built for each fetch from UseMaster.
        Dim QueryFavouriteProxy As New QueryFavouriteProxy(UseMaster, False)

        Dim Reply As ServerModelReplyContext(Of QueryFavouriteModel) = Await QueryFavouriteProxy.GetQueryFavouriteModelAsync(ID)

        If Reply.Success = True Then
            ' A successful reply with no model is turned into a failure with an empty
            ' ResultInformation and a not-found message naming the ID. ItemModel keeps what it
            ' held, and the hooks and the Modified reset are skipped.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"QueryFavourite with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext()
            End If

            ' The model is replaced only on success with a model. Linked tables then load and
            ' AfterGetItemAsync runs in that order. The replies R and Result do not change what
            ' this function returns.
            ItemModel = Reply.Model

            Dim R = Await LoadLinkedTablesAsync()
            Dim Result = Await AfterGetItemAsync()

            ' Cleared last, after the hooks, so flag changes made while loading leave no freshly
            ' loaded record marked modified.
            Modified = False

        End If

        ' A failed proxy reply skips straight here and is returned converted to a
        ' ServerReplyContext, with ItemModel unchanged.
        Return Reply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Completes at once with a default reply and fetches nothing.
    ''' </summary>
    Protected Friend async Function GetLinkedTablesAsync() As task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function 

#End Region

#Region "Item Selected"

    ''' <summary>
    ''' Called by GetItemAsync after ItemModel is set. Here it fetches nothing and returns a
    ''' completed default reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function 

#End Region

#Region " Save Data "

    ''' <summary>
    ''' Three stages each return a ServerReplyContext. The first one with Success False is returned
    ''' as it is, and later stages are skipped.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext
                                        
        ' User code can stop the save. On failure neither the proxy nor the after hook runs, and
        ' Modified stays as it was.
        Reply = Await BeforeUpdateUserCodeAsync()
        If Reply.Success = False Then Return Reply 

        ' Sends the whole ItemModel through a new proxy. A server failure returns before the after
        ' hook and keeps the item modified.
        Reply = Await New QueryFavouriteProxy(Me.UseMaster, False).UpdateQueryFavouriteModelAsync(ItemModel)
        If Reply.Success = False Then Return Reply

        ' A failure here is returned even though the server update already succeeded, and Modified
        ' remains set.
        Reply = Await AfterUpdateUserCodeAsync()
        If Reply.Success = False Then Return Reply

        ' Reached only with Success True, so Modified is cleared only after all three stages
        ' succeed. The reply returned is the after hook's.
        If Reply.Success = True Then Modified = False
        Return Reply

    End Function

#End Region  

#Region "Lookup Support"


    ''' <summary>
    ''' Loads the query and user lookup lists when LookupsLoaded is False, then calls
    ''' LoadLookupsCompletedAsync in every case.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then
            ' Set before the first await: a second call made while loading skips fetching and goes
            ' on to LoadLookupsCompletedAsync, possibly before the lists are assigned. A failed
            ' fetch is not retried by later calls.
            LookupsLoaded = True

            ' Load dependent tables (in order of dependencies)
    
    
            ' Load QueryLK collection
            Dim QueryLKReply As ServerLKModelListReplyContext(Of LKQueryModel) = Await New QueryProxy(Me.UseMaster,False).QueryLookupAsync("").ConfigureAwait(false)
            ' Built locally and assigned in one step, so readers of QueryLK see either the old
            ' list or the complete new one.
            Dim TempList As New List (Of LKQueryViewModel)            

            If QueryLKReply.Success = True Then
                ' Wraps each LKQueryModel in an LKQueryViewModel, keeping the order the server
                ' returned.
                For Each LKItem in QueryLKReply.ModelList
               
                   TempList.Add(New LKQueryViewModel With {.LKQueryModel = LKItem} )

                Next
                ' Assigned through the QueryLK setter, which passes m_QueryLK to
                ' ChangePropertyValue. On an item with a parent collection, the QueryLK getter
                ' still returns the collection's list.
                QueryLK = TempList
            Else
                ' Failure yields an empty list rather than Nothing. When GetAvailableLK returns
                ' Nothing, AvailableQueryLK then filters an empty list instead of returning
                ' Nothing.
                QueryLK = New List (Of LKQueryViewModel)
            End If

            ' ConfigureAwait(False) on the lookup call means this and the following steps may run
            ' on a thread-pool thread rather than in the caller's context, including these
            ' notifications.
            RaisePropertyChanged("AvailableQueryLK")
            RaisePropertyChanged("QueryID_DisplayName")

            ' Load UserLK collection
            Dim UserLKReply As ServerLKModelListReplyContext(Of LKUserModel) = Await New UserProxy(Me.UseMaster,False).UserLookupAsync("").ConfigureAwait(false)
            ' Same pattern for users: the list is built locally from the UserProxy lookup reply,
            ' one LKUserViewModel per LKUserModel.
            Dim UserTempList As New List (Of LKUserViewModel)            

            If UserLKReply.Success = True Then
                For Each LKItem in UserLKReply.ModelList
               
                   UserTempList.Add(New LKUserViewModel With {.LKUserModel = LKItem} )

                Next
                ' Assigned through the UserLK setter, so an item with a collection still reads the
                ' collection's list.
                UserLK = UserTempList
            Else
                ' An empty list on failure, as for queries, so UserLK is not left as Nothing once
                ' this branch runs.
                UserLK = New List (Of LKUserViewModel)
            End If

            ' Notifies AvailableUserLK and UserID_DisplayName so bindings re-read them after the
            ' list changes.
            RaisePropertyChanged("AvailableUserLK")
            RaisePropertyChanged("UserID_DisplayName")
        End If
    
        ' Awaited on every call, including calls where the lookups were already loaded.
        Await LoadLookupsCompletedAsync()

        ' Returns True whether or not the fetches succeeded. GetItemAsync stores this result in
        ' LookupsLoaded.
        Return True

    End Function 

#End Region

End Class
