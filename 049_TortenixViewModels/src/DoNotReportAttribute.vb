Namespace Global.Tortenix.Core.Tracking

    ''' <summary>
    ''' Marks a property that reports of a record's contents leave out (LKPackageViewModel's model
    ''' holder, whose fields the view model reports one by one). A marker only; it carries no data.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)>
    Public NotInheritable Class DoNotReportAttribute
        Inherits Attribute
    End Class

End Namespace
