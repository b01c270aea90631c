' Exposes six applicant fields as bindable overrides backed by ItemModel, each with a matching
' label and tooltip property. Every getter returns a fixed sample in design mode; otherwise it
' reads ItemModel, then falls back to a string-keyed GetValue lookup on
' LKAuditionApplicantViewModel, then to a default. Setters write only through ItemModel and share
' one sequence: capture the old value, call ChangePropertyValue, raise notifications, set the
' modified flags, then report the old value to PropertyModified. Label and tooltip text comes from
' a user override first, then from XperiosLanguage with built-in English fallback text.
Imports Tortenix.Xperios.Models
Partial Public Class AuditionApplicantViewModel
#Region " Properties "

#Region " Reason "
#End Region
#Region " Remission "
#End Region
#Region " RemissionAmt "
  ''' <summary>
  ''' The getter checks three sources in order: design mode returns 1, then ItemModel, then the
  ''' LKAuditionApplicantViewModel lookup, and 0 when neither object exists.
  ''' </summary>
  Public Overrides Property RemissionAmt As Decimal
    Get
      ' The design-mode check comes first, so a designer shows a sample value without needing a
      ' model or a lookup object.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.RemissionAmt
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          ' The lookup key is the property name as a literal string, so renaming the property
          ' without changing this string would break the fallback read.
          Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Decimal)
      ' A write is silently dropped when ItemModel is Nothing, even though the getter can still
      ' return a value through the LK fallback.
      If ItemModel IsNot Nothing Then
        ' The old value must be read before ChangePropertyValue runs, because afterwards ItemModel
        ' may already hold the new value. For example, changing 10 to 15 passes 10 to
        ' PropertyModified.
        Dim oldValue As Decimal = ItemModel.RemissionAmt
        ' Only a True result from ChangePropertyValue raises the change notifications.
        If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
          RaisePropertyChanged("RemissionAmt")
          ' The _Formatted notification lets bindings on the formatted text refresh along with the
          ' raw value.
          RaisePropertyChanged("RemissionAmt_Formatted")
        End If
        ' This step and the flag updates below run whether or not ChangePropertyValue reported a
        ' change, so assigning an equal value still marks the record modified.
        ItemModel.MarkAsModified()
        ' ParentCollection is touched only while Attached is True, so a detached view model
        ' updates only its own state.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        ' The trailing True argument is passed the same way by every setter in this file.
        PropertyModified("RemissionAmt", oldValue, True)
      End If
    End Set
  End Property
  ''' <summary>
  ''' When UserGetLabelDsc returns False, the label falls back to the language string keyed by the
  ''' property name. "Remission Amt" is the text used when no translation exists.
  ''' </summary>
  Public Overrides ReadOnly Property RemissionAmt_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("RemissionAmt", retVal) Then retVal = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
      Return retVal
    End Get
  End Property
  ''' <summary>
  ''' A user-defined tooltip takes precedence. The language lookup uses the property name with a
  ''' _ToolTip suffix as its key.
  ''' </summary>
  Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("RemissionAmt")
      ' In Visual Basic, comparing a string to "" with = is also True when the string is Nothing,
      ' so a missing user tooltip falls through to the language string as well.
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
      Return retVal
    End Get
  End Property
#End Region
#Region " SiblingDiscount "
  ''' <summary>
  ''' This follows the same read order and write sequence as RemissionAmt, keyed by
  ''' "SiblingDiscount".
  ''' </summary>
  Public Overrides Property SiblingDiscount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscount
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("SiblingDiscount")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Decimal = ItemModel.SiblingDiscount
        If ChangePropertyValue(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
          RaisePropertyChanged("SiblingDiscount")
          RaisePropertyChanged("SiblingDiscount_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SiblingDiscount", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscount_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SiblingDiscount", retVal) Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SiblingDiscount")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
      Return retVal
    End Get
  End Property
#End Region
#Region " SiblingDiscountType "
  ''' <summary>
  ''' This is the only string-typed field here. Design mode returns placeholder text instead of 1,
  ''' and no _Formatted notification is raised.
  ''' </summary>
  Public Overrides Property SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SiblingDiscountType Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscountType
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
        Else
          ' Unlike the numeric properties, the default with no source is Nothing rather than an
          ' empty string, so bound consumers must handle a null.
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored along with the missing-ItemModel case, so this property
      ' cannot be cleared to Nothing through the setter. An empty string is still accepted.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.SiblingDiscountType
        If ChangePropertyValue(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
          RaisePropertyChanged("SiblingDiscountType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SiblingDiscountType", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscountType_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SiblingDiscountType", retVal) Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SiblingDiscountType")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
      Return retVal
    End Get
  End Property
#End Region
#Region " SiblingDiscountValue "
  ''' <summary>
  ''' This is stored as Single rather than Decimal. The LK fallback therefore requests GetValue(Of
  ''' Single), and the type argument must keep matching the property type.
  ''' </summary>
  Public Overrides Property SiblingDiscountValue As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscountValue
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Single)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Single = ItemModel.SiblingDiscountValue
        If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
          RaisePropertyChanged("SiblingDiscountValue")
          RaisePropertyChanged("SiblingDiscountValue_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SiblingDiscountValue", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SiblingDiscountValue", retVal) Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SiblingDiscountValue")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
      Return retVal
    End Get
  End Property
#End Region
#Region " Status "
#End Region
#Region " Subsidy "
#End Region
#Region " SubsidyAmt "
  ''' <summary>
  ''' This repeats the Decimal pattern keyed by "SubsidyAmt". Its label and tooltip fall back to
  ''' "Subsidy Amt" and "Enter Subsidy Amt".
  ''' </summary>
  Public Overrides Property SubsidyAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SubsidyAmt
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("SubsidyAmt")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Decimal = ItemModel.SubsidyAmt
        If ChangePropertyValue(ItemModel.SubsidyAmt, value, "SubsidyAmt") Then
          RaisePropertyChanged("SubsidyAmt")
          RaisePropertyChanged("SubsidyAmt_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SubsidyAmt", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SubsidyAmt_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SubsidyAmt", retVal) Then retVal = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SubsidyAmt")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
      Return retVal
    End Get
  End Property
#End Region
#Region " Tags "
#End Region
#Region " VATCode "
#End Region
#Region " VATRate "
  ''' <summary>
  ''' This uses the same Single-typed pattern as SiblingDiscountValue, with a design-mode sample of
  ''' 1 and a default of 0.
  ''' </summary>
  Public Overrides Property VATRate As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VATRate
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Single)("VATRate")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Single)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Single = ItemModel.VATRate
        If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
          RaisePropertyChanged("VATRate")
          RaisePropertyChanged("VATRate_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("VATRate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property VATRate_Label As String
    Get
      Dim retVal As String = ""
      ' Here the fallback label text is the bare key "VATRate", unlike the spaced wording used by
      ' the other labels in this file.
      If Not UserGetLabelDsc("VATRate", retVal) Then retVal = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property VATRate_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("VATRate")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
      Return retVal
    End Get
  End Property
#End Region
#End Region
End Class
