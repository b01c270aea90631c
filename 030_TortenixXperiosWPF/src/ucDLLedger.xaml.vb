Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Controls
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Core
Imports System.Windows
Imports Infragistics.Windows.Controls


Partial Public Class ucDLLedger

End Class
