Option Explicit On

Imports System.Drawing.Design
Imports System.ComponentModel

''' <summary>
''' A Form Control Edit Control.
''' </summary>
Public Class TextBoxFormControl
    Inherits BasicFormControl

    Private m_Text As String
    <CategoryAttribute("Appearance"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("Text to Display")> _
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
        End Set
    End Property

    ''' <summary>
    ''' A Form Control Edit Control.
    ''' </summary>
    ''' <param name="Parent">The containing report element</param>
    ''' <param name="Name">The unique name</param>
 Sub New(ByVal Parent As ReportElement, ByVal Name As String)
    MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.FormControl, Name)
    ' Same pattern as the drop-down: FormControl object type, narrowed here to TextBox.
    FormControlType = ReportTypes.FormControlTypeEnum.TextBox
    ' Starts as an empty string rather than Nothing.
    Text = ""
    ' MultiLine is on by default, with the same 130 by 20 starting size as the drop-down.
    MultiLine = True
    Width = 130
    Height = 20
 End Sub

    ''' <summary>
    ''' Clones this text edit box to the passed on cloned textbox
    ''' </summary>
    ''' <param name="ClonedFormControl">The object to clone to</param>
Public Overloads Sub CloneFormControl(ByVal ClonedFormControl As TextBoxFormControl)
    ' Base fields first, then Text.
    MyBase.CloneFormControl(ClonedFormControl)
    ClonedFormControl.Text = Text
End Sub

End Class
