''' <summary>
''' Attribute for properties that holds per-column import rules: uniqueness, mandatory and
''' conditional-mandatory settings, day, phone, email and postcode flags, allowed values and value
''' mapping. Only Unique defaults to True.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class Import
  Inherits Attribute

  Public InternalColumn As Boolean = False

  Public Unique As Boolean = True

  Public Mandatory As Boolean = False

  Public Day As Boolean = False

  Public TelNo As Boolean = False

  Public Email As Boolean = False

  Public PostCode As Boolean = False

  Public MustBe As Boolean = False

  Public MustBeValues As String = ""

  Public MandatoryGroupNo As Integer = 0

  Public MandatoryConditionColumn As String = ""

  Public MandatoryConditionValues As String = ""

  Public MapValues As String = ""

End Class
