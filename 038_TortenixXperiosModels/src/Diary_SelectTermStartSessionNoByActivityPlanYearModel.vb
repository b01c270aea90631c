''' <summary>
''' SessionNo is nullable, so Nothing means no session number and differs from 0.
''' </summary>
Public Class Diary_SelectTermStartSessionNoByActivityPlanYearModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Get or set the attribute SessionNo
    ''' </summary>
    ''' <value>Returns the SessionNo element of the root xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property SessionNo As Integer?

End Class
