''' <summary>
''' Base contract; GetValue reads a property by name, in typed and untyped overloads.
''' </summary>
Partial Public Interface IBaseViewModel


End Interface
