Imports System.Windows.Controls

''' <summary>
''' The XAML ListBox lbTortenixFormItems is reachable here as a field.
''' </summary>
Public Class ucCommunicationsContactAssociation
    Inherits UserControlBaseView


End Class
