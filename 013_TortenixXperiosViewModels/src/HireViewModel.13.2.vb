' Exposes, read-only, the money, text and status fields of the hire this hire was transferred
' from, taken from the linked view model in TransferedFrom_HireLK. Each field has a value getter
' plus label and visibility getters, and most also have a formatted-text getter; these call the
' value getter, so every display path re-reads the link. Value getters return fixed samples in
' design mode and zero or Nothing when no link exists. Label, format and visibility getters first
' ask a per-field user hook keyed by the property name, and use their built-in behaviour only when
' the hook declines.
#If CLIENTSIDE Then
Imports Tortenix.Xperios.Data.ClientSide
Imports Tortenix.Xperios.Data.Models

#Else


#End If



Partial Public Class HireViewModel



#Region "TransferedFrom_SiblingDiscountValue"

  ''' <summary>
  ''' Visibility for the sibling discount value under its own hook key. A Hide or Show result from
  ''' the hook decides outright; otherwise a zero value is hidden only while inserting.
  ''' </summary>
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountValue")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
            If TransferedFrom_SiblingDiscountValue = 0.00 Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
#End Region


#Region "TransferedFrom_SiblingDiscount"
  ''' <summary>
  ''' Reads SiblingDiscount from the linked source hire, and the attribute carries the tblHire
  ''' column name. Design mode gets 1.0 so the designer shows a non-zero sample. A missing link
  ''' yields 0.0, which the visibility rule below treats as empty.
  ''' </summary>
  <VSEditor("tblHire", "SiblingDiscount")> Public ReadOnly Property TransferedFrom_SiblingDiscount As Decimal
    Get

      If Bootstrapper.IsDesignMode Then Return 1.0

      ' The link is read once into a local, so the null check and the member read use the same
      ' instance.
      Dim aLK As LKHireViewModel = Me.TransferedFrom_HireLK
      If aLK Is Nothing Then Return 0.0
      Return aLK.SiblingDiscount

    End Get
  End Property

  Public ReadOnly Property TransferedFrom_SiblingDiscount_Formatted As String
    Get
      Dim ret As String = ""
      ' ret starts empty and is passed to the hook. When the hook returns True, whatever it left
      ' in ret is the result, even if still empty, and currency formatting is skipped.
      If UserGetFormattedValue("TransferedFrom_SiblingDiscount", ret) Then Return ret
      ' The c format follows the current culture's currency rules, so 1234.5 shows as 1,234.50
      ' with that culture's symbol and separators.
      Return $"{TransferedFrom_SiblingDiscount:c}"
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_SiblingDiscount_Label As String
    Get
      Dim ret As String = ""
      If UserGetLabelDsc("TransferedFrom_SiblingDiscount", ret) Then Return ret
      ' The lookup key SiblingDiscount is the plain field's key, so the transferred-from label
      ' reads the same as the hire's own label unless the hook overrides it.
      Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_SiblingDiscount_Visible As Boolean
    Get
      ' Any hook result other than Hide or Show falls to the default. In insert mode a zero
      ' discount is hidden, including the 0.0 from a missing link, and in every other view mode
      ' the field shows.
      Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscount")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = ViewModeEnum.Insert Then
            If TransferedFrom_SiblingDiscount = 0.00 Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "TransferedFrom_GoodsValue"
  ''' <summary>
  ''' Same pattern as the sibling discount: a design sample of 1.0, 0.0 without a link, and
  ''' otherwise the source hire's GoodsValue.
  ''' </summary>
  <VSEditor("tblHire", "GoodsValue")> Public ReadOnly Property TransferedFrom_GoodsValue As Decimal
    Get

      If Bootstrapper.IsDesignMode Then Return 1.0

      Dim aLK As LKHireViewModel = Me.TransferedFrom_HireLK
      If aLK Is Nothing Then Return 0.0
      Return aLK.GoodsValue

    End Get
  End Property

  Public ReadOnly Property TransferedFrom_GoodsValue_Formatted As String
    Get
      Dim ret As String = ""
      If UserGetFormattedValue("TransferedFrom_GoodsValue", ret) Then Return ret
      ' Example: a GoodsValue of 250 with no hook override renders as 250.00 with the current
      ' culture's currency symbol.
      Return $"{TransferedFrom_GoodsValue:c}"
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_GoodsValue_Label As String
    Get
      Dim ret As String = ""
      If UserGetLabelDsc("TransferedFrom_GoodsValue", ret) Then Return ret
      Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_GoodsValue")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = ViewModeEnum.Insert Then
            ' On insert, a goods value of exactly 0 hides the row, while 0.01 shows it.
            If TransferedFrom_GoodsValue = 0.00 Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "TransferedFrom_VATValue"
  <VSEditor("tblHire", "VATValue")> Public ReadOnly Property TransferedFrom_VATValue As Decimal
    Get

      ' VATValue follows the same design-mode, missing-link and read-through steps as the other
      ' money fields.
      If Bootstrapper.IsDesignMode Then Return 1.0

      Dim aLK As LKHireViewModel = Me.TransferedFrom_HireLK
      If aLK Is Nothing Then Return 0.0
      Return aLK.VATValue

    End Get
  End Property

  Public ReadOnly Property TransferedFrom_VATValue_Formatted As String
    Get
      Dim ret As String = ""
      If UserGetFormattedValue("TransferedFrom_VATValue", ret) Then Return ret
      Return $"{TransferedFrom_VATValue:c}"
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_VATValue_Label As String
    Get
      Dim ret As String = ""
      If UserGetLabelDsc("TransferedFrom_VATValue", ret) Then Return ret
      Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_VATValue")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = ViewModeEnum.Insert Then
            ' Zero VAT hides the field only in insert mode. When the view is in any other mode, a
            ' 0.00 VAT still shows.
            If TransferedFrom_VATValue = 0.00 Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "TransferedFrom_Narrative"
  ''' <summary>
  ''' Text fields return Nothing instead of zero when the link is missing, and design mode shows a
  ''' bracketed placeholder.
  ''' </summary>
  <VSEditor("tblHire", "Narrative", MaxLength:=255)> Public ReadOnly Property TransferedFrom_Narrative As String
    Get

      If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"

      Dim aLK As LKHireViewModel = Me.TransferedFrom_HireLK
      If aLK Is Nothing Then Return Nothing
      Return aLK.Narrative

    End Get
  End Property

  Public ReadOnly Property TransferedFrom_Narrative_Label As String
    Get
      Dim ret As String = ""
      If UserGetLabelDsc("TransferedFrom_Narrative", ret) Then Return ret
      Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_Narrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Narrative")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = ViewModeEnum.Insert Then
            ' VB string equality treats Nothing as equal to "", so both a missing link and an
            ' empty narrative hide the field while inserting.
            If TransferedFrom_Narrative = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "TransferedFrom_Status"
  ''' <summary>
  ''' Single-letter status code from the source hire. Design mode returns A, so the designer shows
  ''' the Active text.
  ''' </summary>
  <VSEditor("tblHire", "Status", MaxLength:=1)> Public ReadOnly Property TransferedFrom_Status As String
    Get

      If Bootstrapper.IsDesignMode Then Return "A"

      Dim aLK As LKHireViewModel = Me.TransferedFrom_HireLK
      If aLK Is Nothing Then Return Nothing
      Return aLK.Status

    End Get
  End Property

  Public ReadOnly Property TransferedFrom_Status_Formatted As String
    Get
      Dim ret As String = ""
      If UserGetFormattedValue("TransferedFrom_Status", ret) Then Return ret
      ' Maps each known code to its display text. Case Nothing also matches an empty string under
      ' VB string comparison. An unlisted code, such as X, also gives an empty string, so unknown
      ' codes show blank rather than as raw letters.
      Select Case TransferedFrom_Status
        Case Nothing : Return ""
        Case "A" : Return "Active"
        Case "C" : Return "Cancelled Application"
        Case "D" : Return "Offer Declined"
        Case "E" : Return "Evaluating"
        Case "L" : Return "Considering"
        Case "M" : Return "Modification Requested"
        Case "O" : Return "Offered"
        Case "R" : Return "RequestedCancellation"
        Case "V" : Return "Validation Required"
        Case "W" : Return "Waiting List"
        Case Else : Return ""
      End Select
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_Status_Label As String
    Get
      Dim ret As String = ""
      If UserGetLabelDsc("TransferedFrom_Status", ret) Then Return ret
      Return XperiosLanguage.GetLanguageString("Status", "Status")
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = ViewModeEnum.Insert Then
            ' This tests the raw code, not the formatted text. An unlisted code therefore stays
            ' visible while inserting, even though it formats as empty.
            If TransferedFrom_Status = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Per-option visibility for the Active status choice. Only the hook can hide it. Unlike the
  ''' field-level getters, neither view mode nor the current value is checked, so by default every
  ''' option getter below returns True.
  ''' </summary>
  Public ReadOnly Property TransferedFrom_Status_Active_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_Active")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_Status_Cancelled_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_Status_OfferDeclined_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_OfferDeclined")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_Status_Evaluating_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_Evaluating")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_Status_Considering_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_Considering")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The hook key uses ModificationRequested without spaces, matching the getter name rather than
  ''' the display text.
  ''' </summary>
  Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_Status_Offered_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_Offered")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The key is RequestedCancellation, the same wording as the R display text.
  ''' </summary>
  Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The key ends in Waiting, not WaitingList, so a hook must use TransferedFrom_Status_Waiting to
  ''' hide the W option.
  ''' </summary>
  Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Status_Waiting")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else : Return True
      End Select
      Return False
    End Get
  End Property
#End Region


#Region "TransferedFrom_Tags"
  ''' <summary>
  ''' The attribute gives Tags a MaxLength of 4000. Like Narrative, it yields Nothing when no source
  ''' hire is linked and a placeholder in design mode.
  ''' </summary>
  <VSEditor("tblHire", "Tags", MaxLength:=4000)> Public ReadOnly Property TransferedFrom_Tags As String
    Get

      If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

      Dim aLK As LKHireViewModel = Me.TransferedFrom_HireLK
      If aLK Is Nothing Then Return Nothing
      Return aLK.Tags

    End Get
  End Property

  Public ReadOnly Property TransferedFrom_Tags_Label As String
    Get
      Dim ret As String = ""
      If UserGetLabelDsc("TransferedFrom_Tags", ret) Then Return ret
      Return XperiosLanguage.GetLanguageString("Tags", "Tags")
    End Get
  End Property

  ''' <summary>
  ''' Tags has label and visibility getters but no formatted getter, so its raw text is the only
  ''' value exposed.
  ''' </summary>
  Public ReadOnly Property TransferedFrom_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Tags")
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case Else
          If ViewMode = ViewModeEnum.Insert Then
            ' As with Narrative, Nothing and "" both count as empty here. Untagged or unlinked
            ' source hires therefore hide the field on insert.
            If TransferedFrom_Tags = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "TransferedFrom_PupilID"



#End Region


#Region "TransferedFrom_LinkedHire"



#End Region


#Region "TransferedFrom_ResourcesAssigned"



#End Region


#Region "TransferedFrom_AcademicYear"



#End Region


#Region "TransferedFrom_Term1InvoiceLineID"



#End Region


#Region "TransferedFrom_Term2InvoiceLineID"



#End Region


#Region "TransferedFrom_Term3InvoiceLineID"



#End Region


End Class
