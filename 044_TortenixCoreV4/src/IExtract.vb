''' <summary>
''' Contract for showing an extract, optionally tied to a menu item, caption and options.
''' </summary>
Public Interface IExtract

	Sub Display()
	Sub Display(ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String)
	Sub Display(ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String, ByVal Options As String)

End Interface
