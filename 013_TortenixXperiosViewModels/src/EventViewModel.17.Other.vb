Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.BindingViewModels
Imports Tortenix.Xperios.Core.UtilityMethods
Imports Tortenix.Xperios.Core.UtilityService
Imports Tortenix.Xperios.Core.ViewModels
Imports Tortenix.Xperios.Core.Windows
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.TortenixCoreEnums
Imports Tortenix.Xperios.Models.XperiosEnums
Imports System.ComponentModel

Partial Public Class EventViewModel
        ElseIf GetType(ListType) Is GetType(LKVenueRoomViewModel) AndAlso VenueRoomLK IsNot Nothing Then
            ' Rooms are limited to unarchived rooms of the event's current venue.
            Return CType(Me.VenueRoomLK.Where(Function(x) x.Archive = False AndAlso x.VenueCode = VenueCode_VenueCodeLK.VenueCode), IEnumerable(Of ListType))

End Class
