Imports Tortenix.DataObject

''' <summary>
''' One row of the mobile database's tblSyncQueue: a record of TableName (key RecordID) that was
''' added or changed on the device (RowState holds a DataRowState value), not yet sent when SyncDate
''' is Nothing.
''' </summary>
Public Class SyncQueue
    Public Property SyncQueue As Integer
    Public Property TableName As String
    Public Property RecordID As Guid
    Public Property RowState As Integer
    Public Property SyncDate As Date?
End Class

''' <summary>
''' A resource changed on the mobile device, with its queue entry.
''' </summary>
Public Class ResourceSyncItem
    Public Property SyncQueue As SyncQueue
    Public Property dtoResourceSyncResource As dtoResourceSyncResource
End Class

''' <summary>
''' A hire or loan changed on the mobile device, with its queue entry.
''' </summary>
Public Class ResourceHireLoanSyncItem
    Public Property SyncQueue As SyncQueue
    Public Property dtoResourceSyncResourceHireLoan As dtoResourceSyncResourceHireLoan
End Class

''' <summary>
''' A hire requirement changed on the mobile device, with its queue entry.
''' </summary>
Public Class ResourceHireLoanRequirementSyncItem
    Public Property SyncQueue As SyncQueue
    Public Property dtoResourceSyncResourceHireLoanRequirement As dtoResourceSyncResourceHireLoanRequirement
End Class

''' <summary>
''' A hire assignment changed on the mobile device, with its queue entry.
''' </summary>
Public Class ResourceHireLoanAssignmentSyncItem
    Public Property SyncQueue As SyncQueue
    Public Property dtoResourceSyncResourceHireLoanAssignment As dtoResourceSyncResourceHireLoanAssignment
End Class

''' <summary>
''' A resource repair changed on the mobile device, with its queue entry.
''' </summary>
Public Class ResourceRepairSyncItem
    Public Property SyncQueue As SyncQueue
    Public Property dtoResourceSyncResourceRepair As dtoResourceSyncResourceRepair
End Class

''' <summary>
''' Where the mobile resource database is kept: on a removable (USB) drive when one holds the
''' Tortenix mobile folder, otherwise in this user's application data folder (a device connected
''' directly).
''' </summary>
Public Module ResourceMobileShared

    Private Const MobileFolderName As String = "TortenixMobile"
    Private Const MobileDatabaseFileName As String = "TortenixResource.sdf"

    ''' <summary>
    ''' The Tortenix mobile folder on the first ready removable drive that has one; "" when none.
    ''' </summary>
    Public ReadOnly Property FolderPath_USB As String
        Get
            For Each Drive In IO.DriveInfo.GetDrives()
                If Drive.DriveType = IO.DriveType.Removable AndAlso Drive.IsReady AndAlso IO.Directory.Exists(IO.Path.Combine(Drive.RootDirectory.FullName, MobileFolderName)) Then
                    Return IO.Path.Combine(Drive.RootDirectory.FullName, MobileFolderName)
                End If
            Next
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The mobile database file as this computer reaches it.
    ''' </summary>
    Public ReadOnly Property FilePath_Desktop_MobileDatabase As String
        Get
            Dim Folder As String = FolderPath_USB
            If Folder.Length = 0 Then
                Folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), MobileFolderName)
                IO.Directory.CreateDirectory(Folder)
            End If
            Return IO.Path.Combine(Folder, MobileDatabaseFileName)
        End Get
    End Property

End Module
