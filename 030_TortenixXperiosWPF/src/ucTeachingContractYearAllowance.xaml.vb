Imports System.Windows.Controls

''' <summary>
''' The lbTortenixFormItems field comes from this control's own XAML, separate from
''' ucTeacherContractFTE's.
''' </summary>
Public Class ucTeachingContractYearAllowance
    Inherits UserControlBaseView
End Class
