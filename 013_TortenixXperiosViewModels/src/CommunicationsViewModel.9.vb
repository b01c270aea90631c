Imports Tortenix.Xperios.DataProxy

Imports System.Net.Mail
Imports System.Net.Http

Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel

    ''' <summary>
    ''' Explicit values stay fixed even if the members are reordered.
    ''' </summary>
    Public Enum RecipientModeEnum
        Normal = 0
        List = 1
        ' The pupil activity list's SMS names: one recipient, or the selected list.
        IndividualSMS = Normal
        GroupSMS = List
        ' The extract screen's names: the query's contact list, or one recipient.
        ContactList = List
        [Single] = Normal
    End Enum

End Class
