' Holds six integer consent values as one serializable list model row, each mirroring an int
' column in the block comment. The constructor calls the base constructor and then sets all six
' values to 0. Nothing here gives the integers a meaning or limits their range.
Imports Tortenix.Xperios.Core

Public Class Pupil_RequiredConsentQuestionsModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Each value is a plain Integer, so 0 is the starting value and no consent can be null.
        Me.PupilConsent1 = 0
        Me.PupilConsent2 = 0
        Me.PupilConsent3 = 0
        Me.PupilConsent4 = 0
        Me.PupilConsent5 = 0
        Me.PupilConsent6 = 0
    End Sub

    'PupilConsent1  int         [Int] 
    'PupilConsent2  int         [Int] 
    'PupilConsent3  int         [Int] 
    'PupilConsent4  int         [Int] 
    'PupilConsent5  int         [Int] 
    'PupilConsent6  int         [Int] 
    '
    <Runtime.Serialization.DataMember()> _
    Public Property PupilConsent1() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property PupilConsent2() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property PupilConsent3() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property PupilConsent4() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property PupilConsent5() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property PupilConsent6() As Integer

End Class
