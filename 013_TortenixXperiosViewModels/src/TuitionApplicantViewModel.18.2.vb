' Exposes the venue contact lookup's archive flag as a read-only Boolean on the tuition applicant,
' falling back to False when no live lookup exists.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Threading

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
#Region "Properties"

#Region "BLLWorksheet Properties"
#Region "Properties for BLLWorksheet - tblTuitionApplicant"
#Region "VIS Properties for VenueContactID"














  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "Archive")>
  Public ReadOnly Property VenueContactID_Archive As Boolean
    Get
      ' Design mode returns before the lookup property is read.
      If Bootstrapper.IsDesignMode Then Return False
      ' Reading the lookup once into a local keeps the null test and the Archive read on the same
      ' instance.
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' A missing contact reads as not archived, since Nothing converts to False.
      If mLK Is Nothing Then Return Nothing
      ' Otherwise the value mirrors the looked-up contact's Archive flag.
      Return mLK.Archive
    End Get
  End Property









































#End Region

#End Region

#End Region 'BLLWorksheet Properties

#End Region

End Class
