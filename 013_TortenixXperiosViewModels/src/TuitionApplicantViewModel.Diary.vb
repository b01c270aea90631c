Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' The application's record (ItemModel), as the diary requests of .52.2 name it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicantModel As TuitionApplicantModel
        Get
            Return ItemModel
        End Get
    End Property

    ''' <summary>
    ''' The activity plan year the application's diary entries belong to (the first entry that
    ''' names one); Guid.Empty while its diary holds none.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear As Guid
        Get
            Return If(PupilDiaryViewModels?.Select(Function(d) d.ActivityPlanYear).FirstOrDefault(Function(y) y.HasValue), Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' Copies onto Target each value that Source holds under the same name and type (the record's
    ''' own columns; the change tracking of 014's base models stays Target's). False when either
    ''' is missing.
    ''' </summary>
    Private Shared Function ApplyPropertyUpdatesFromModel(Source As Object, Target As Object) As Boolean
        If Source Is Nothing OrElse Target Is Nothing Then Return False
        Dim SourceProperties = Source.GetType().GetProperties()
        For Each TargetProperty In Target.GetType().GetProperties()
            If Not TargetProperty.CanWrite OrElse TargetProperty.GetIndexParameters().Length > 0 OrElse TargetProperty.DeclaringType.Assembly Is GetType(ListBaseModel).Assembly Then Continue For
            Dim SourceProperty = SourceProperties.FirstOrDefault(Function(p) p.Name = TargetProperty.Name AndAlso p.CanRead AndAlso p.GetIndexParameters().Length = 0 AndAlso p.PropertyType Is TargetProperty.PropertyType)
            If SourceProperty IsNot Nothing Then TargetProperty.SetValue(Target, SourceProperty.GetValue(Source))
        Next
        Return True
    End Function

    Private Shared Function CreateClassCommandFailedServerResponse() As ServerReplyContext
        Return New ServerReplyContext(ServerReplyMessage.Class_ActionFailed)
    End Function

    Private Shared Function CreateClassCommandUpdateSuccessfulServerResponse() As ServerReplyContext
        Return New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)
    End Function

End Class
