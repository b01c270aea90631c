''' <summary>
''' The signed-in customer's account: number, name, connection and the licences and services it
''' holds, as the customer service's XML or the local default gives them.
''' </summary>
Public Class CurrentCustomer
    Public Property CustomerNo As Integer
    Public Property CustomerName As String
    Public Property ConnectionPassword As String
    Public Property EmailAddress As String
    Public Property DateRegistered As Date
    Public Property NoOfLicences As Integer
    Public Property LastLoginDate As Date
    Public Property ConnectionKey As Guid
    Public Property ReleaseLevel As String
    Public Property UpdateType As String
    Public Property PaymentType As String
    Public Property ProductId As TortenixProductID
    Public Property VersionNo As Integer
    Public Property SQLServer As Integer
    Public Property CloudEnabled As Boolean
    Public Property UseMailService As Boolean
    Public Property UseSMSReplyService As Boolean
    Public Property TeacherTravelLicence As Boolean
    Public Property ResourcePDALicence As Boolean
    Public Property ReportMasterLicence As Boolean
    Public Property LiveTeacherLicense As Boolean
    Public Property LiveParentLicense As Boolean
    Public Property DisableAutoUpdate As Boolean
    Public Property CRMLicence As Boolean
    Public Property TrainingCustomerNo As Integer
    Public Property ZendevioContactID As Guid
End Class
