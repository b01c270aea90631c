' An attribute that may only be applied to properties, carrying import settings as public fields
' set by name where it is used. Unique starts True, the other flags start False, MandatoryGroupNo
' starts at 0 and the strings start empty.
Imports Tortenix.Models

<AttributeUsage(AttributeTargets.Property)>
Public Class Import
    Inherits System.Attribute
    Public InternalColumn As Boolean
    Public Unique As Boolean = True
    Public Mandatory As Boolean
    Public Day As Boolean
    Public TelNo As Boolean
    Public Email As Boolean
    Public PostCode As Boolean
    Public MustBe As Boolean = False
    Public MustBeValues As String = ""
    Public MandatoryGroupNo As Integer = 0
    Public MandatoryConditionColumn As String = ""
    Public MandatoryConditionValues As String = ""
    Public MapValues As String = ""

End Class
