Partial Public MustInherit Class IconProviderBase(Of TLookup As IIconProvider)
    Implements IIconProvider

    ''' <summary>
    ''' Icons are read from TLookup's assembly, not this base class's. The shared lazy values exist
    ''' once per TLookup type.
    ''' </summary>
    Private Shared ReadOnly ViewModelAssembly As New Lazy(Of System.Reflection.Assembly)(Function() GetType(TLookup).Assembly)
    ''' <summary>
    ''' The resource base name is the assembly name followed by ".IconStrings". Lookups ignore case.
    ''' </summary>
    Private Shared ReadOnly ViewModelResourceManager As New Lazy(Of System.Resources.ResourceManager)(Function() New System.Resources.ResourceManager(String.Concat(IconProviderBase(Of TLookup).ViewModelAssembly.Value.GetName.Name, ".IconStrings"), IconProviderBase(Of TLookup).ViewModelAssembly.Value) With {
                .IgnoreCase = True})

    Public Function GetIcon(IconName As String) As String Implements IIconProvider.GetIcon
        ' ResourceManager.GetString returns Nothing when no resource has this name.
        Return IconProviderBase(Of TLookup).ViewModelResourceManager.Value.GetString(IconName)
    End Function

End Class
