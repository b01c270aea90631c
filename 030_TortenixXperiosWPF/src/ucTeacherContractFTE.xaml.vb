Imports System.Windows.Controls

''' <summary>
''' The lbTortenixFormItems field is generated from the XAML x:Name, so it isn't declared here.
''' </summary>
Public Class ucTeacherContractFTE
    Inherits UserControlBaseView
End Class
