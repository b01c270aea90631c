' Carries a database version number together with its major, minor and revision parts as four
' independent integers. Nothing checks that they agree with each other.
Option Explicit On
Option Strict On


Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports Newtonsoft


<DataContract()> _
Public Class dtoDatabaseVersion
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The overall version comes first in the argument list, so New(12, 1, 4, 7) gives
    ''' DatabaseVersion 12, Major 1, Minor 4 and Revision 7.
    ''' </summary>
    Public Sub New(DatabaseVersion As Integer, DatabaseMajor As Integer, DatabaseMinor As Integer, DatabaseRevision As Integer)
        Me.DatabaseMajor = DatabaseMajor
        Me.DatabaseMinor = DatabaseMinor
        Me.DatabaseRevision = DatabaseRevision
        Me.DatabaseVersion = DatabaseVersion
    End Sub

    <DataMember()>
    Public Property DatabaseVersion As Integer

    <DataMember()>
    Public Property DatabaseMajor As Integer

    <DataMember()>
    Public Property DatabaseMinor As Integer

    <DataMember()>
    Public Property DatabaseRevision As Integer

End Class
