Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class LKBaseViewModel
    Inherits BaseViewModel
    Implements ILKBaseViewModel
    Implements IDragAndDropViewModel

    ''' <summary>
    ''' Enums used when comparing values using the "doesValueComparsion" function and the FilterViewModel
    ''' </summary>
    Public Enum FilterOperator
        EqualTo = 0 'equal to
        NotEqualTo = 1 'not equal to
        GreaterThan = 2 'greater than
        LessThan = 3 'less than
        GreaterThanOrEqualTo = 4 'greater than or equal to
        LessThanOrEqualTo = 5 'less than or equal to
        StringMask = 6 ' &= start with, =& ends with, *= contains
    End Enum

    Public Property LKBaseModel As ILKRowBaseModel

    Public Property ModifyProperties As Boolean = True Implements ILKBaseViewModel.ModifyProperties
    Public Property ParentCollection As ILKBaseViewModelCollection

    ''' <summary>
    ''' Use this flag for rows that can be marked as archived (or complete) 
    '''             <para>True if the item is archived</para>
    ''' </summary>
    Public Overridable Property Archive As Boolean

    Public Overridable Function GetAbbrv() As String
        Return ""
    End Function


    Public Overridable Function GetDisplayName() As String
        Return ""
    End Function

    ''' <summary>
    ''' Called to allow the programmer to format a particular value before binding ins
    ''' Call RaisePropertyChanged("FieldName") to force an update of the UI -- Will need to reset the value if the underlying data does not match the UI presentation)
    ''' </summary>
    ''' <param name="PropertyName">Name of the Property triggering the call</param>
    ''' <param name="FormattedValue">Display value in the UI</param>
    ''' <returns>True if the value is to be reformated</returns>
    Public Overridable Function UserGetFormattedValue(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Returning False leaves FormattedValue as passed in, so the bound value is shown
        ' unformatted.
        Return False
    End Function

    Public Overridable Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Return CheckVisibilityEnum.Notspecified
    End Function

    Public Overridable Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Returning False leaves the label text as passed in.
        Return False
    End Function

    ''' <summary>
    ''' Called from Lookup popups the user made a selction from the list to allow refreshing a property from the selection
    ''' </summary>
    ''' <param name="PropertyName">Property name to refresh - when completed raise an OnPropertyChanged event for the property name</param>
    Public Sub LookupChanged(ByVal PropertyName As String) Implements ILKBaseViewModel.LookupChanged
        ' Nothing is stored here. Raising the event makes bindings re-read the property after
        ' the lookup selection.
        RaisePropertyChanged(PropertyName)
    End Sub

    Public Property ObjectState As ObjectStateEnum Implements ILKBaseViewModel.ObjectState
        Get
            ' With no model attached, the state reads as Unknown, which still leaves ShowItem
            ' True.
            If LKBaseModel IsNot Nothing Then
                Return LKBaseModel.ObjectState
            Else
                Return ObjectStateEnum.Unknown
            End If
        End Get
        Set(value As ObjectStateEnum)
            ' ShowItem is computed from ObjectState, so it is raised as well, or bound lists
            ' would not hide or show the row. Both are raised only when ChangePropertyValue
            ' returns True.
            If ChangePropertyValue(LKBaseModel.ObjectState, value, "") = True Then
                RaisePropertyChanged("ObjectState")
                RaisePropertyChanged("ShowItem")
            End If
        End Set
    End Property

    Public ReadOnly Property ShowItem As Boolean Implements ILKBaseViewModel.ShowItem
        Get
            ' Only Deleted hides a row. Unknown and every other state keep it visible.
            Return (ObjectState <> ObjectStateEnum.Deleted)
        End Get
    End Property

    ''' <summary>
    ''' String used to represent the item in selection dropdowns
    ''' </summary>
    ''' <value>This text should include an abbreviation of the type of item - something like "LK:&lt;Display Name&gt;"</value>
    Public Overridable ReadOnly Property DisplayName As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Short-version of the display name
    ''' </summary>
    ''' <returns>A Short version (single letter or short name) of the item</returns>
    Public Overridable ReadOnly Property AbbrvDsc As String
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Flag if this item is current -- Used to format drop-downs with icons to identify selected items
    ''' </summary>
    ''' <returns>True if the item is the currently "selected" item</returns>
    Public Overridable ReadOnly Property IsCurrent As Boolean Implements ILKBaseViewModel.IsCurrent
        Get
            ' Rows match the selection by ID, so any row sharing the selected ID also reports
            ' current. This is False when nothing is selected, and ParentCollection must be
            ' set before it is read.
            Return Me.ParentCollection.SelectedLKModel IsNot Nothing AndAlso Me.ID = Me.ParentCollection.SelectedLKModel.ID
        End Get
    End Property

    Public ReadOnly Property DropItemDescription As String Implements IDragAndDropViewModel.DropItemDescription
        Get
            ' The drag-and-drop text comes from GetDisplayName, not the DisplayName property,
            ' so subclasses must override GetDisplayName to label dragged items.
            Return GetDisplayName()
        End Get
    End Property

    Public Overridable Sub ItemClicked() Implements ILKBaseViewModel.ItemClicked
    End Sub
End Class
