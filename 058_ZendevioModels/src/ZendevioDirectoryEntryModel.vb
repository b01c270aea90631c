' Holds one directory listing as DataMember properties on top of ListBaseModel, with no logic
' beyond storing what callers assign. Each property is a private backing field with a pass-through
' getter and setter. No setter validates or trims a value, and none links one value to another.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports Tortenix.Core

''' <summary>
''' Directory listing record. Its own key is generated for each instance, but the owning ZendevioID
''' must be assigned by the caller.
''' </summary>
Public Class ZendevioDirectoryEntryModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' The initializer runs on each construction, so two new instances never share a key unless a
    ''' caller copies one across through the setter.
    ''' </summary>
    Private _ZendevioDirectoryEntry As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioDirectoryEntry() As Guid
        Get
            Return _ZendevioDirectoryEntry
        End Get
        Set(ByVal value As Guid)
            _ZendevioDirectoryEntry = value
        End Set
    End Property

    ''' <summary>
    ''' The three description strings start as empty strings rather than Nothing, so reading them on
    ''' a fresh instance gives a zero-length value; assigning Nothing later is still accepted.
    ''' </summary>
    Private _EntryDscShort As String = ""
    <DataMember()>
    Public Property EntryDscShort() As String
        Get
            Return _EntryDscShort
        End Get
        Set(ByVal value As String)
            _EntryDscShort = value
        End Set
    End Property

    Private _EntryDscLong As String = ""
    <DataMember()>
    Public Property EntryDscLong() As String
        Get
            Return _EntryDscLong
        End Get
        Set(ByVal value As String)
            _EntryDscLong = value
        End Set
    End Property

    Private _EntryDscPriceRange As String = ""
    <DataMember()>
    Public Property EntryDscPriceRange() As String
        Get
            Return _EntryDscPriceRange
        End Get
        Set(ByVal value As String)
            _EntryDscPriceRange = value
        End Set
    End Property

    Private _ZendevioID As Guid = Nothing
    <DataMember()>
    Public Property ZendevioID() As Guid
        Get
            Return _ZendevioID
        End Get
        Set(ByVal value As Guid)
            _ZendevioID = value
        End Set
    End Property

    ''' <summary>
    ''' A Single with no range check that reads 0 until set; any value, such as -3.5 or 12, is
    ''' stored as given.
    ''' </summary>
    Private _Rating As Single = 0
    <DataMember()>
    Public Property Rating() As Single
        Get
            Return _Rating
        End Get
        Set(ByVal value As Single)
            _Rating = value
        End Set
    End Property

#End Region

End Class
