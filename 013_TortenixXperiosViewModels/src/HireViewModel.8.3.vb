Partial Public Class HireViewModel
  Inherits PupilActivityViewModel


  ''' <summary>
  ''' Each field of the hire follows the same pattern: values are read from ItemModel when one is
  ''' attached, otherwise from LKHireViewModel by property name, and writes go only to ItemModel.
  ''' </summary>
  Public Overrides ReadOnly Property SubsidyAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyAmt")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If SubsidyAmt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Visual Basic treats Nothing as equal to "", so a Nothing from UserDefinedToolTip comes back as
  ''' an empty string and callers never receive Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("SubsidyAmt")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Tags As String
    Get
      ' Design mode returns fixed placeholder text before touching any model, so a designer can
      ' render the field without data.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Tags Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.Tags
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("Tags")
      Return Nothing
    End Get
    Set
      ' A Nothing value is ignored, so assigning Nothing neither clears the tags nor records a
      ' change. Without an ItemModel the assignment is also dropped, even when the getter is
      ' showing a value from LKHireViewModel.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        ' The previous value is captured before ChangePropertyValue so that PropertyModified
        ' receives the value from before the change.
        Dim PrevValue = ItemModel.Tags
        If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
        ' The record, the parent collection and this view model are marked modified even when
        ' ChangePropertyValue reports no change, so assigning the same tags again still flags the
        ' record.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is attached to it.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Tags", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Tags_Label As String
    Get
      Dim S = ""
      ' A user-defined label wins. Only when UserGetLabelDsc returns False is the text looked up
      ' in the language table by the property name, with "Tags" as the default.
      If Not UserGetLabelDsc("Tags", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Tags", "Tags")
      Return S
    End Get
  End Property
  Public Overrides ReadOnly Property Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Tags")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            ' Visual Basic's = treats Nothing as "", so in list mode both empty tags and missing
            ' tags hide the field. This getter may fall through to LKHireViewModel when no
            ' ItemModel is attached.
            If Tags = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Tags_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("Tags")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Term1InvoiceLineID As Guid?
    Get
      ' Design mode returns a fixed placeholder ID before any model is read.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' With an ItemModel attached, its value is authoritative and LKHireViewModel is never
      ' consulted, even when the model's ID is empty.
      If ItemModel IsNot Nothing Then
        If ItemModel.Term1InvoiceLineID.HasValue Then Return ItemModel.Term1InvoiceLineID
        Return Nothing
      End If
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term1InvoiceLineID")
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim PrevValue = ItemModel.Term1InvoiceLineID
        ' Visibility and the lookup property are re-raised only on a real change, because
        ' list-mode visibility depends on whether the ID is empty.
        If ChangePropertyValue(Of Guid?)(ItemModel.Term1InvoiceLineID, value, "Term1InvoiceLineID") Then
          RaisePropertyChanged("Term1InvoiceLineID")
          RaisePropertyChanged("Term1InvoiceLineID_Visible")
          RaisePropertyChanged("Term1InvoiceLineID_Term1InvoiceLineIDLK")
        End If
        ' As with the tags, the modified flags and PropertyModified run even when the ID is
        ' unchanged, but only while an ItemModel is attached.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Term1InvoiceLineID", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Term1InvoiceLineID_Label As String
    Get
      Dim S = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
      Return S
    End Get
  End Property

  ''' <summary>
  ''' The checkbox state is derived entirely from whether an ID is present and is not stored
  ''' anywhere.
  ''' </summary>
  Public Overrides Property Term1InvoiceLineID_IsChecked As Boolean
    Get
      Return Term1InvoiceLineID.HasValue
    End Get
    Set
      ' The old checked state is read before any clearing so that PropertyModified records what
      ' the box showed previously.
      Dim PrevValue = Term1InvoiceLineID.HasValue
      ' Unchecking clears the ID through its own setter, which marks the record modified. Checking
      ' assigns nothing, so the box reads False again until an ID is set.
      If Value = False Then Term1InvoiceLineID = Nothing
      RaisePropertyChanged("Term1InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term1InvoiceLineID_Visible")
      PropertyModified("Term1InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Term1InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            ' In list mode an empty link is hidden. Every other mode shows the field whether or
            ' not an ID is present.
            If Term1InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Term1InvoiceLineID_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("Term1InvoiceLineID")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Term2InvoiceLineID As Guid?
    Get
      ' The second term link follows the same read order as the first: design placeholder, then
      ' ItemModel, then LKHireViewModel.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Term2InvoiceLineID.HasValue Then Return ItemModel.Term2InvoiceLineID
        Return Nothing
      End If
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term2InvoiceLineID")
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim PrevValue = ItemModel.Term2InvoiceLineID
        If ChangePropertyValue(Of Guid?)(ItemModel.Term2InvoiceLineID, value, "Term2InvoiceLineID") Then
          RaisePropertyChanged("Term2InvoiceLineID")
          RaisePropertyChanged("Term2InvoiceLineID_Visible")
          RaisePropertyChanged("Term2InvoiceLineID_Term2InvoiceLineIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Term2InvoiceLineID", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Term2InvoiceLineID_Label As String
    Get
      Dim S = ""
      If Not UserGetLabelDsc("Term2InvoiceLineID", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
      Return S
    End Get
  End Property

  Public Overrides Property Term2InvoiceLineID_IsChecked As Boolean
    Get
      Return Term2InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term2InvoiceLineID.HasValue
      ' Only unchecking changes data. Checking leaves the second term ID as it is.
      If Value = False Then Term2InvoiceLineID = Nothing
      RaisePropertyChanged("Term2InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term2InvoiceLineID_Visible")
      PropertyModified("Term2InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Term2InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term2InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Term2InvoiceLineID_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("Term2InvoiceLineID")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Term3InvoiceLineID As Guid?
    Get
      ' The third term link follows the same read order as the first: design placeholder, then
      ' ItemModel, then LKHireViewModel.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Term3InvoiceLineID.HasValue Then Return ItemModel.Term3InvoiceLineID
        Return Nothing
      End If
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term3InvoiceLineID")
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim PrevValue = ItemModel.Term3InvoiceLineID
        If ChangePropertyValue(Of Guid?)(ItemModel.Term3InvoiceLineID, value, "Term3InvoiceLineID") Then
          RaisePropertyChanged("Term3InvoiceLineID")
          RaisePropertyChanged("Term3InvoiceLineID_Visible")
          RaisePropertyChanged("Term3InvoiceLineID_Term3InvoiceLineIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Term3InvoiceLineID", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Term3InvoiceLineID_Label As String
    Get
      Dim S = ""
      If Not UserGetLabelDsc("Term3InvoiceLineID", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
      Return S
    End Get
  End Property

  Public Overrides Property Term3InvoiceLineID_IsChecked As Boolean
    Get
      Return Term3InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term3InvoiceLineID.HasValue
      ' Only unchecking changes data. Checking leaves the third term ID as it is.
      If Value = False Then Term3InvoiceLineID = Nothing
      RaisePropertyChanged("Term3InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term3InvoiceLineID_Visible")
      PropertyModified("Term3InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Term3InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term3InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("Term3InvoiceLineID")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Term4InvoiceLineID As Guid?
    Get
      ' The fourth term link follows the same read order as the first: design placeholder, then
      ' ItemModel, then LKHireViewModel.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Term4InvoiceLineID.HasValue Then Return ItemModel.Term4InvoiceLineID
        Return Nothing
      End If
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim PrevValue = ItemModel.Term4InvoiceLineID
        If ChangePropertyValue(Of Guid?)(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") Then
          RaisePropertyChanged("Term4InvoiceLineID")
          RaisePropertyChanged("Term4InvoiceLineID_Visible")
          RaisePropertyChanged("Term4InvoiceLineID_Term4InvoiceLineIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Term4InvoiceLineID", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Term4InvoiceLineID_Label As String
    Get
      Dim S = ""
      If Not UserGetLabelDsc("Term4InvoiceLineID", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
      Return S
    End Get
  End Property

  Public Overrides Property Term4InvoiceLineID_IsChecked As Boolean
    Get
      Return Term4InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term4InvoiceLineID.HasValue
      ' Only unchecking changes data. Checking leaves the fourth term ID as it is.
      If Value = False Then Term4InvoiceLineID = Nothing
      RaisePropertyChanged("Term4InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term4InvoiceLineID_Visible")
      PropertyModified("Term4InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Term4InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term4InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("Term4InvoiceLineID")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Term5InvoiceLineID As Guid?
    Get
      ' The fifth term link follows the same read order as the first: design placeholder, then
      ' ItemModel, then LKHireViewModel.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Term5InvoiceLineID.HasValue Then Return ItemModel.Term5InvoiceLineID
        Return Nothing
      End If
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim PrevValue = ItemModel.Term5InvoiceLineID
        If ChangePropertyValue(Of Guid?)(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") Then
          RaisePropertyChanged("Term5InvoiceLineID")
          RaisePropertyChanged("Term5InvoiceLineID_Visible")
          RaisePropertyChanged("Term5InvoiceLineID_Term5InvoiceLineIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Term5InvoiceLineID", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Term5InvoiceLineID_Label As String
    Get
      Dim S = ""
      If Not UserGetLabelDsc("Term5InvoiceLineID", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
      Return S
    End Get
  End Property

  Public Overrides Property Term5InvoiceLineID_IsChecked As Boolean
    Get
      Return Term5InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term5InvoiceLineID.HasValue
      ' Only unchecking changes data. Checking leaves the fifth term ID as it is.
      If Value = False Then Term5InvoiceLineID = Nothing
      RaisePropertyChanged("Term5InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term5InvoiceLineID_Visible")
      PropertyModified("Term5InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Term5InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term5InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip As String
    Get
      Dim S = MyBase.UserDefinedToolTip("Term5InvoiceLineID")
      If S = "" Then S = ""
      Return S
    End Get
  End Property


  Public Overrides Property Term6InvoiceLineID As Guid?
    Get
      ' The sixth term link follows the same read order as the first: design placeholder, then
      ' ItemModel, then LKHireViewModel.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Term6InvoiceLineID.HasValue Then Return ItemModel.Term6InvoiceLineID
        Return Nothing
      End If
      If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim PrevValue = ItemModel.Term6InvoiceLineID
        ' Visibility and the lookup property are re-raised only when the sixth term ID actually
        ' changes.
        If ChangePropertyValue(Of Guid?)(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") Then
          RaisePropertyChanged("Term6InvoiceLineID")
          RaisePropertyChanged("Term6InvoiceLineID_Visible")
          RaisePropertyChanged("Term6InvoiceLineID_Term6InvoiceLineIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Term6InvoiceLineID", PrevValue, True)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Term6InvoiceLineID_Label As String
    Get
      Dim S = ""
      ' The language table is keyed by the property name, and the second argument is the text used
      ' when no entry exists.
      If Not UserGetLabelDsc("Term6InvoiceLineID", S) Then S = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
      Return S
    End Get
  End Property

End Class
