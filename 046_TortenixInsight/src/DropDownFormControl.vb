Option Explicit On
Imports System.ComponentModel
''' <summary>
''' A Form Control Drop Down List Box.
''' </summary>
Public Class DropDownFormControl
    Inherits BasicFormControl

    ''' <summary>
    ''' Selected Value. A Text name that is used to identify the Selected Item in the DropDownList
    ''' </summary>
    Private m_SelectedValue As String

    ''' <summary>
    ''' A Name and Value structure that composes the DropDownList
    ''' </summary>
    Private m_ValueList As List(Of FormsControlDropDownListItem)

    <CategoryAttribute("Appearance"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("Selected Value")> _
    Public Property SelectedValue() As String
        Get
            Return m_SelectedValue
        End Get
        Set(ByVal Value As String)
            m_SelectedValue = Value
        End Set
    End Property

    <CategoryAttribute("Appearance"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("Value List")> _
    Public Property ValueList() As List(Of FormsControlDropDownListItem)
        Get
            Return m_ValueList
        End Get
        Set(ByVal Value As List(Of FormsControlDropDownListItem))
            m_ValueList = Value
        End Set
    End Property

    ''' <summary>
    ''' A Form Control Drop Down List Box.
    ''' </summary>
    ''' <param name="Parent">The containing report element</param>
    ''' <param name="Name">The unique name</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        ' Passes FormControl as the display object type, then FormControlType narrows it to
        ' DropDown.
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.FormControl, Name)
        FormControlType = ReportTypes.FormControlTypeEnum.DropDown
        Width = 130
        Height = 20

        ' Starts with one placeholder item whose ValueText matches the SelectedValue set below, so
        ' a new drop-down always has its selection present in the list.
        ValueList = New List(Of FormsControlDropDownListItem)
        ValueList.Add(New FormsControlDropDownListItem() With {.DisplayText = "(Select Item)", .ValueText = "Select Item"})
        SelectedValue = "Select Item"
    End Sub

    ''' <summary>
    ''' Clones this dropdownlist to the passed cloned dropdownlist
    ''' </summary>
    ''' <param name="ClonedFormControl">The object to clone to</param>
    Public Overloads Sub CloneFormControl(ByVal ClonedFormControl As DropDownFormControl)
        ' Base control settings are copied first, then the drop-down's own fields.
        MyBase.CloneFormControl(ClonedFormControl)
        ClonedFormControl.SelectedValue = SelectedValue
        ' Assigns the same list instance, so adding or removing items on either control changes
        ' both of them.
        ClonedFormControl.ValueList = ValueList
    End Sub

    ''' <summary>
    ''' A Name and Value structure that composes the DropDownList
    ''' </summary>
    Public Class FormsControlDropDownListItem

        <CategoryAttribute("Values"), _
            DescriptionAttribute("Value to store")> _
        Public Property ValueText As String

        <CategoryAttribute("Values"), _
            DescriptionAttribute("Value to Display")> _
        Public Property DisplayText As String
    End Class
End Class
