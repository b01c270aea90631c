' Declares the known issue view class, which defines no members or behaviour here.
Imports System.Windows
Imports Infragistics.Windows.Helpers
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels

Public Class IssueKnownView
End Class
