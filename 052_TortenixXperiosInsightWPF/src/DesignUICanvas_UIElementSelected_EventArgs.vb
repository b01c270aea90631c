Imports System.Windows
''' <summary>
''' Event data for a selection on the design canvas. The fields are public and writable, so every
''' handler sees the same values, including any changes made by an earlier handler.
''' </summary>
Public Class DesignUICanvas_UIElementSelected_EventArgs
    Inherits EventArgs
    Public SelectedObjects As List(Of Tortenix.Xperios.ViewModels.ReportElement)
    Public SelectedObjectsCommonClassType As Type
    Public SelectedObjectsCommonDisplayObjectType As Type
    Public MouseButtonEventArgs As Input.MouseButtonEventArgs
    ''' <summary>
    ''' Constructor. A class instance obly receives the user selected variables from its parents sub class.
    ''' </summary>
    ''' <param name="SelectedObjects">The DTO classes selected by the user.</param>
    ''' <param name="SelectedObjectsCommonClassType">The DTO class type common to all objects that the user has selected. For inheritance hierarchies this will be the base class. In all instances the objects are of the same class type</param>
    ''' <param name="SelectedObjectsCommonDisplayObjectType">The display object type common to all object that the user has selected</param>
    ''' <remarks>This constructor assumes that the user has not selected the object by a mouse click. It is used when the UI design screen asks the user picking option to make a selection of valid candidate UI objects (For example when the user selects a set of data source fields to create a field binding).</remarks>
    Public Sub New(SelectedObjects As List(Of Tortenix.Xperios.ViewModels.ReportElement), SelectedObjectsCommonClassType As Type, SelectedObjectsCommonDisplayObjectType As Type)
        Me.SelectedObjects = SelectedObjects
        Me.SelectedObjectsCommonClassType = SelectedObjectsCommonClassType
        Me.SelectedObjectsCommonDisplayObjectType = SelectedObjectsCommonDisplayObjectType
        ' Nothing means the selection did not come from a mouse click. Handlers must test
        ' MouseButtonEventArgs for Nothing before reading the button or position.
        MouseButtonEventArgs = Nothing
    End Sub
    ''' <summary>
    ''' Constructor. A class instance obly receives the user selected variables from its parents sub class.
    ''' </summary>
    ''' <param name="SelectedObjects">The DTO classes selected by the user.</param>
    ''' <param name="SelectedObjectsCommonClassType">The DTO class type common to all objects that the user has selected. For inheritance hierarchies this will be the base class. In all instances the objects are of the same class type</param>
    ''' <param name="SelectedObjectsCommonDisplayObjectType">The display object type common to all object that the user has selected</param>
    ''' <remarks>Dnd</remarks>
    Public Sub New(SelectedObjects As List(Of Tortenix.Xperios.ViewModels.ReportElement), SelectedObjectsCommonClassType As Type, SelectedObjectsCommonDisplayObjectType As Type, MouseButtonEventArgs As Input.MouseButtonEventArgs)
        Me.SelectedObjects = SelectedObjects
        Me.SelectedObjectsCommonClassType = SelectedObjectsCommonClassType
        Me.SelectedObjectsCommonDisplayObjectType = SelectedObjectsCommonDisplayObjectType
        ' This overload keeps the mouse event, so handlers can read which button was used and
        ' where it was pressed.
        Me.MouseButtonEventArgs = MouseButtonEventArgs
    End Sub
End Class
