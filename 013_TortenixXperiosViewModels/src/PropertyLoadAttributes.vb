''' <summary>
''' Markers on a view model's lookup properties (PupilViewModel's nationality and school year
''' lookups): NotInQuickLoad leaves the property out of a quick load, XMLExclude out of the XML
''' written for the record, NoMerge out of a merge of two records.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class NotInQuickLoad : Inherits System.Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class XMLExclude : Inherits System.Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class NoMerge : Inherits System.Attribute
End Class
