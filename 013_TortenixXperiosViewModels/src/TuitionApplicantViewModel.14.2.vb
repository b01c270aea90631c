' Exposes the Archive flag of the linked activity rate lookup as a read-only Boolean for the
' editor, returning False whenever no lookup can be read.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports TortenixCoreViewModels = Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region " Lookups "

















































    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' In a Boolean property, Nothing converts to False, so designers always see an
                ' unarchived value.
                Return Nothing
            End If

            ' Reading the lookup once keeps the null check and the Archive read on the same
            ' instance.
            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' A missing lookup also yields False rather than throwing.
                Return Nothing
            End If

            Return vm.Archive
        End Get
    End Property




#End Region

End Class
