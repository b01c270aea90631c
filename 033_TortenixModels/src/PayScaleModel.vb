' Defines a pay scale record card and its dated pay points, each point carrying twelve Single
' amounts. The three overrides give the base class the description, table name and unique ID,
' drawn from PayScaleDsc and PayScale. Points are meant to be created through AddPayScalePoint,
' which stamps each point with the owning scale's Guid and appends it to PayScalePointModels.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class PayScaleModel
    Inherits RecordCardBaseModel

    ''' <summary>
    ''' Read live from PayScaleDsc, so it reflects later edits and is "" on a new model.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.PayScaleDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblPayScale"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.PayScale
        End Get
    End Property

    Public Sub New()
        Me.PayScale = Guid.NewGuid()
        Me.PayScaleDsc = ""
        Me.IsHourlyRate = False
        Me.Archive = False
        ' Starts as an empty list rather than Nothing, so AddPayScalePoint can append without a
        ' null check.
        Me.PayScalePointModels = New List(Of PayScalePointModel)
    End Sub

    ''' <summary>
    ''' Copies PayScale at call time; points already in the list keep the old Guid if PayScale is
    ''' later reassigned. Returns the same instance that was added, so edits to it show up in the
    ''' list.
    ''' </summary>
    Public Function AddPayScalePoint() As PayScalePointModel
        Dim model As New PayScalePointModel
        model.PayScale = Me.PayScale
        Me.PayScalePointModels.Add(model)
        Return model
    End Function

    <DataMember()>
    Public Property PayScale As Guid
    <DataMember()>
    Public Property PayScaleDsc As String
    <DataMember()>
    Public Property IsHourlyRate As Boolean

    <DataMember()>
    Public Property PayScalePointModels As List(Of PayScalePointModel)

End Class

Public Class PayScalePointModel
    Inherits ListBaseModel

    Public Sub New()
        Me.PayScalePoint = Guid.NewGuid()
        ' Stays Guid.Empty until AddPayScalePoint or a caller assigns the owning scale.
        Me.PayScale = Guid.Empty
        ' Date.Now is local time including time of day, so a point created at 14:30 carries 14:30
        ' rather than midnight.
        Me.EffectiveDate = Date.Now()
        Me.PayScale01Amt = 0.00
        Me.PayScale02Amt = 0.00
        Me.PayScale03Amt = 0.00
        Me.PayScale04Amt = 0.00
        Me.PayScale05Amt = 0.00
        Me.PayScale06Amt = 0.00
        Me.PayScale07Amt = 0.00
        Me.PayScale08Amt = 0.00
        Me.PayScale09Amt = 0.00
        Me.PayScale10Amt = 0.00
        Me.PayScale11Amt = 0.00
        Me.PayScale12Amt = 0.00
    End Sub

    <DataMember()>
    Public Property PayScalePoint As Guid
    <DataMember()>
    Public Property PayScale As Guid
    <DataMember()>
    Public Property EffectiveDate As DateTime

    ''' <summary>
    ''' Single holds about seven significant digits, so large amounts can lose their pence.
    ''' </summary>
    <DataMember()>
    Public Property PayScale01Amt As Single
    <DataMember()>
    Public Property PayScale02Amt As Single
    <DataMember()>
    Public Property PayScale03Amt As Single
    <DataMember()>
    Public Property PayScale04Amt As Single
    <DataMember()>
    Public Property PayScale05Amt As Single
    <DataMember()>
    Public Property PayScale06Amt As Single
    <DataMember()>
    Public Property PayScale07Amt As Single
    <DataMember()>
    Public Property PayScale08Amt As Single
    <DataMember()>
    Public Property PayScale09Amt As Single
    <DataMember()>
    Public Property PayScale10Amt As Single
    <DataMember()>
    Public Property PayScale11Amt As Single
    <DataMember()>
    Public Property PayScale12Amt As Single

End Class
