Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.Tables
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
        <VSEditor("tblContact", "Archive")>
        Public ReadOnly Property Booker_Archive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return If(Booker_ContactLK?.Archive, False)
            End Get
        End Property
End Class
