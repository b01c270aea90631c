Imports System.Collections.Concurrent
Imports System.Threading
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Enums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Zendevio.Models.Culture
Imports Zendevio.Models.Files
Imports Zendevio.Models.User
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core.Models
Imports System.Runtime.InteropServices
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.DataProxy.SQLite

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Constants"
#End Region

#Region "Variables - Public"

#End Region

#Region "Variables - Private"
#End Region

#Region "Properties"

#End Region

    ''' <summary>
    ''' The flag is held on BaseProxy and shared across the process, so every proxy sees the
    ''' change. Other view models bound to WorkOffline get no notification from this class.
    ''' </summary>
    Public Property WorkOffline As Boolean
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(Tortenix.Core.BaseProxy.WorkOffline, value) Then
                Tortenix.Core.BaseProxy.WorkOffline = value
                RaisePropertyChanged("WorkOffline")
            End If
        End Set
        Get
            Return Tortenix.Core.BaseProxy.WorkOffline
        End Get
    End Property

#Region " Help Popup Properties "

#End Region

    Public Sub New()

    End Sub

End Class
