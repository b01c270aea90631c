' Holds one row of the activity plan lookup. It carries the plan's own columns and nullable keys
' to the service type, debtor, venue, activity, pupil and group it can link to. It also holds
' descriptive text about those linked records. Through ILKRowBaseModel it exposes the plan key as
' the row ID, along with an Archive flag, so code that works with lookup rows through that
' interface can identify a plan and read its archive state.
Imports System
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json
Imports Tortenix.Core
''' <summary>Look Up Table Model</summary>
Public Class LKActivityPlanModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Primary key of the plan; ID returns this value, so changing it changes the row's identity as
    ''' seen through ILKRowBaseModel.
    ''' </summary>
    Public Property ActivityPlan As Guid
    Public Property ActivityPlanDsc As String
    Public Property ActivityPlanType As String
    ''' <summary>
    ''' Each Nullable(Of Guid) link can be Nothing, so a plan may have no service type, debtor,
    ''' venue, activity, pupil or group.
    ''' </summary>
    Public Property ServiceType As System.Nullable(Of Guid)
    Public Property Debtor As System.Nullable(Of Guid)
    Public Property VenueID As System.Nullable(Of Guid)
    ''' <summary>
    ''' StartDate is not nullable, so every row has a start date, while EndDate may be Nothing.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As System.Nullable(Of Date)
    Public Property Activity As System.Nullable(Of Guid)
    Public Property PupilID As System.Nullable(Of Guid)
    Public Property GroupID As System.Nullable(Of Guid)
    Public Property ProgressPupils As Boolean
    Public Property LinkedToTerms As Boolean


    ''' <summary>
    ''' From here on the properties describe the linked activity, service type, debtor and pupil
    ''' rather than the plan; setting them does not change the link keys above.
    ''' </summary>
    Public Property ActivityDsc As String
    Public Property ActivityGroupDsc As String


    Public Property ServiceTypeDsc As String
    Public Property ServiceTypeCategory As System.Nullable(Of Byte)

    Public Property DebtorIndividual As System.Nullable(Of Boolean)
    Public Property DebtorFirstName As String
    Public Property DebtorLastName As String
    Public Property DebtorContactName As String
    Public Property DebtorAddressLine1 As String
    Public Property DebtorAddressLin2 As String
    Public Property DebtorTown As String
    Public Property DebtorPostCode As String
    Public Property DebtorLandLine1 As String
    Public Property DebtorMobile1 As String
    Public Property DebtorEmail As String

    Public Property PupilFirstName As String
    Public Property PupilLastName As String
    Public Property PupilEmail As String
    Public Property PupilMobile1 As String
    Public Property PupilLandLine1 As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    ''' <summary>
    ''' Computed from ActivityPlan with no setter, so it can never disagree with the plan key.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ActivityPlan
        End Get
    End Property

End Class
