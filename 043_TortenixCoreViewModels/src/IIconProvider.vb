Partial Public Interface IIconProvider
  ''' <summary>
  ''' Returns a custom icon to replace the default icon when it is called in the view ( typically used for buttons in toolbars.
  ''' By this choice the Icon is not stored in the database as a SVG image.
  ''' </summary>
  ''' <param name="IconName">Name of the required Image</param>
  ''' <returns>The uri of the image to be displayed</returns>
  ''' <remarks>This uri should be listed as an "other" file in the local ApplicationData folder in VS. It is initially 
  ''' called in : Public Overridable Property Icon As ImageSource
  '''  <Get > ExpressionToImage("", "fas fa-shower", DrawingColor.DimGray)</Get>
  ''' </remarks>
  Function GetIcon(ByVal IconName As String) As String
End Interface
