' Wraps a refund record for display, keeping it in the base class's LKBaseModel slot and reading
' it back through the typed LKDLRefundModel property. Each data property returns a fixed value in
' design mode or while no model is set, and the model's value otherwise. Most fields also get a
' _Label, a _Visible and sometimes a _Formatted property: each first asks a user hook
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and only falls back to
' built-in rules when the hook gives nothing. EnsureItemLoadedAsync fills the model from
' DLRefundProxy when it is empty, and until then the getters keep returning their fixed values.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Adds no storage of its own, so the model lives wherever the inherited LKBaseModel keeps it.
''' </summary>
Public Class LKDLRefundViewModel
  Inherits LKLedgerTransactionViewModel
  Implements ILKDLRefundViewModel

  Public Sub New()
    ' Stops the compiler generate a parameterless constructor.
  End Sub

  Public Property LKDLRefundModel As LKDLRefundModel Implements ILKDLRefundViewModel.LKDLRefundModel
    Get
      ' DirectCast gives Nothing when LKBaseModel is Nothing and throws InvalidCastException when
      ' the base holds a model of a different type.
      Return DirectCast(Me.LKBaseModel, LKDLRefundModel)
    End Get
    Set(value As LKDLRefundModel)
      Me.LKBaseModel = value
      ' Only the name LKDLRefundModel is raised here, so bindings on that property re-read the new
      ' model.
      Me.RaisePropertyChanged("LKDLRefundModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Checking design mode first keeps the designer from touching a model, and the Nothing check
      ' avoids a null dereference before loading.
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.LKDLRefundModel.ID
    End Get
  End Property


  Public ReadOnly Property TransNo As Integer Implements ILKDLRefundViewModel.TransNo
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        ' A design value of 1 rather than 0 keeps TransNo_Visible true in the designer, because
        ' the Notspecified rule hides a zero.
        Return 1
      End If
      Return Me.LKDLRefundModel.TransNo
    End Get
  End Property

  Public ReadOnly Property TransNo_Label As String
    Get
      Dim Result As String = ""
      ' The hook writes into Result by reference and returns True when it supplied a label. False
      ' falls back to a language lookup keyed by the field name, with the English text as the
      ' default.
      If Me.UserGetLabelDsc("TransNo", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TransNo_Visible As Boolean
    Get
      ' Hide and Show from the user hook always win. Notspecified applies the data rule. Any other
      ' enum value hides the field.
      Select Case Me.UserCodeCheckVisibility("TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A loaded model with TransNo 0 hides the field. With no model the getter returns 1, so
          ' the field stays visible.
          If Me.TransNo = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property TransValue As Decimal Implements ILKDLRefundViewModel.TransValue
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        Return Decimal.One
      End If
      Return Me.LKDLRefundModel.TransValue
    End Get
  End Property

  Public ReadOnly Property TransValue_Formatted As String
    Get
      Dim Result As String = ""
      If Me.UserGetFormattedValue("TransValue", Result) = False Then
        ' "{0:c}" formats with the thread's current culture, so 12.5 shows as "$12.50" under
        ' en-US. AuthorisedDate_Formatted uses CurrentUICulture instead.
        Result = String.Format("{0:c}", Me.TransValue)
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TransValue_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("TransValue", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TransValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only an exact zero hides the value, so a negative amount such as -5 is still shown.
          If Me.TransValue = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property Debtor As Guid Implements ILKDLRefundViewModel.Debtor
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.LKDLRefundModel.Debtor
    End Get
  End Property

  Public ReadOnly Property Debtor_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("Debtor", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Unlike TransNo and TransValue, Debtor has no data rule, so Notspecified always shows
          ' it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property InvoiceTransID As Guid Implements ILKDLRefundViewModel.InvoiceTransID
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.LKDLRefundModel.InvoiceTransID
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("InvoiceTransID", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Notspecified always shows this field, whatever Guid the model holds.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property CreatedBy As Guid Implements ILKDLRefundViewModel.CreatedBy
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.LKDLRefundModel.CreatedBy
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("CreatedBy", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CreatedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property AuthorisedDate As Date? Implements ILKDLRefundViewModel.AuthorisedDate
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        ' Gives the designer a non-empty date, so AuthorisedDate_Visible and
        ' AuthorisedDate_Formatted have something to show.
        Return CType("01-Jan-2000", Date?)
      End If
      ' An unset date on the model comes back as Nothing, so callers see HasValue False. The
      ' _Formatted and _Visible properties branch on that.
      If Me.LKDLRefundModel IsNot Nothing AndAlso Me.LKDLRefundModel.AuthorisedDate.HasValue Then
        Return Me.LKDLRefundModel.AuthorisedDate
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public ReadOnly Property AuthorisedDate_Formatted As String
    Get
      Dim Result As String = ""
      If Me.UserGetFormattedValue("AuthorisedDate", Result) = False Then
        ' With no hook override and no date, Result stays an empty string rather than a formatted
        ' placeholder.
        If Me.AuthorisedDate.HasValue = True Then
          ' The pattern gives a two-digit day, an abbreviated month name in the UI culture's
          ' language and a two-digit year, separated by hyphens.
          Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuthorisedDate)
        End If
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property AuthorisedDate_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("AuthorisedDate", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property AuthorisedDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuthorisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' An unauthorised refund (no date) is hidden unless the user hook forces Show.
          If Me.AuthorisedDate.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property AuthorisedBy As Guid? Implements ILKDLRefundViewModel.AuthorisedBy
    Get
      If Bootstrapper.IsDesignMode OrElse Me.LKDLRefundModel Is Nothing Then
        ' The design value converts to a Guid? with HasValue True, so AuthorisedBy_Visible shows
        ' the field in the designer.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If Me.LKDLRefundModel IsNot Nothing AndAlso Me.LKDLRefundModel.AuthorisedBy.HasValue Then
        Return Me.LKDLRefundModel.AuthorisedBy
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public ReadOnly Property AuthorisedBy_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("AuthorisedBy", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property AuthorisedBy_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuthorisedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The field is hidden until someone has authorised the refund, mirroring the
          ' AuthorisedDate rule.
          If Me.AuthorisedBy.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#Region "Methods"

  ''' <summary>
  ''' The ID parameter shadows the ID property inside this method. When a model is already present,
  ''' nothing is read and the argument is ignored, even if it names a different record. On a failed
  ''' lookup, the proxy's reply is converted and returned and the current model is left unset. On
  ''' success, assigning LKDLRefundModel raises its change notification before a new
  ''' ServerReplyContext is returned.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

    '****************************************************************************************************
    '* Algorithm
    '****************************************************************************************************
    If Me.LKDLRefundModel Is Nothing Then

      ' Read
      Dim R_Model = Await New DLRefundProxy().DLRefundLookupItemAsync(ID)

      ' Check success
      If R_Model.Success = False Then Return R_Model.ToServerReplyContext

      ' Use
      Me.LKDLRefundModel = R_Model.Model

    End If

    '****************************************************************************************************
    '* Result
    '****************************************************************************************************
    Return New ServerReplyContext

  End Function

#End Region

End Class
