' Holds one imported pupil record, whose Import attributes mark required fields, fields limited to
' listed codes, and fields sharing a mandatory group.
Imports Tortenix.Xperios.Models

Public Class SchoolBilledPupilsWB
    Inherits ImportModelBase


    <Import(Mandatory:=True)> Public Property FirstName As String
    <Import(Mandatory:=True)> Public Property LastName As String
    ''' <summary>
    ''' Allowed values are pipe-separated codes.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|T|R|U")> Public Property Gender As String
    ''' <summary>
    ''' DOB and SchoolYear share group number 1.
    ''' </summary>
    <Import(MandatoryGroupNo:=1)> Public Property DOB As Date?
    <Import(MandatoryGroupNo:=1)> Public Property SchoolYear As String
    ''' <summary>
    ''' This and the remaining properties carry no Import attribute.
    ''' </summary>
    Public Property ParentEmail As String
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|S|G|C")> Public Property LessonType As String
    Public Property TeachingGroup As String
    Public Property SchoolClass As String
    Public Property Subject As String

End Class
