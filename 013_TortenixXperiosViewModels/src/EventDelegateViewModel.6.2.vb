Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

#Region " Fields "

#End Region

#Region " Properties "

#Region " LeaveReasonInfo "

  ''' <summary>
  ''' Every field below follows one pattern. The getter tries design mode, then ItemModel, then
  ''' LKEventDelegateViewModel, and returns Nothing when neither exists. The setter does nothing
  ''' without an ItemModel. String setters also ignore Nothing, so a text field is cleared by
  ''' assigning "", not Nothing.
  ''' </summary>
  Public Overrides Property LeaveReasonInfo As String
    Set(value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      ' The old value must be read before ChangePropertyValue overwrites the model. That lets
      ' PropertyModified below receive the prior value. If this line moved after the change, the
      ' new value would be recorded as both old and new.
      Dim lvarOIR = ItemModel.LeaveReasonInfo
      ' PropertyChanged is raised only when ChangePropertyValue reports a change. The modified
      ' flags and the change record below run on every assignment, including one that repeats the
      ' current value.
      If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, NameOf(LeaveReasonInfo)) Then
        RaisePropertyChanged(NameOf(LeaveReasonInfo))
      End If
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only while attached. A detached item still marks itself
      ' and its model.
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(LeaveReasonInfo), lvarOIR, True)
    End Set
    Get
      ' This placeholder text for the designer is returned before ItemModel is read.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.LeaveReasonInfo
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(LeaveReasonInfo))
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
    Get
      Dim lvarDsc As String = ""
      ' A user-defined label takes priority. Otherwise the label is the language string keyed by
      ' the property name, with the English text as its default.
      If UserGetLabelDsc(NameOf(LeaveReasonInfo), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(LeaveReasonInfo),"Leave Reason Info")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveReasonInfo_Visible() As Boolean
    Get
      ' An explicit Hide or Visible from user code takes priority. Any value outside the three
      ' handled cases hides the field.
      Select Case UserCodeCheckVisibility(NameOf(LeaveReasonInfo))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' The Else binds to the inner If. In View mode an empty field is hidden, and because
          ' VB's = treats Nothing as equal to "", a Nothing value is hidden too. In every other
          ' mode the field shows.
          If ViewMode = ViewModeEnum.View Then If LeaveReasonInfo = "" Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(LeaveReasonInfo))
      ' In VB, Nothing = "" is True, so this turns a Nothing tooltip into "". The property
      ' therefore never returns Nothing.
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " LeaveRequestDate "

  Public ReadOnly Property LeaveRequestDate_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(LeaveRequestDate), lvarStr) Then Return lvarStr
      ' An empty date formats as "" instead of throwing on .Value.
      If Me.LeaveRequestDate Is Nothing Then Return ""
      ' Day and year are two digits, and the month is the abbreviated name from the UI culture
      ' rather than CurrentCulture.
      Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate.Value)
    End Get
  End Property

  Public Overrides Property LeaveRequestDate() As DateTime?
    Set(value As DateTime?)
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.LeaveRequestDate
      If ChangePropertyValue(ItemModel.LeaveRequestDate, value, NameOf(LeaveRequestDate)) Then
        RaisePropertyChanged(NameOf(LeaveRequestDate))
        RaisePropertyChanged(NameOf(LeaveRequestDate_Formatted))
        ' In View mode, visibility depends on whether a date is set, so it is refreshed together
        ' with the value.
        RaisePropertyChanged(NameOf(LeaveRequestDate_Visible))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(LeaveRequestDate), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestDate
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of DateTime?)(NameOf(LeaveRequestDate))
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveRequestDate_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(LeaveRequestDate), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(LeaveRequestDate),"Leave Request Date")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides Property LeaveRequestDate_IsChecked() As Boolean
    Get
      Return LeaveRequestDate.HasValue
    End Get
    Set(value As Boolean)
      ' This is read before the assignment, so the recorded old state is the one before the
      ' toggle.
      Dim lvarOIR As Boolean = LeaveRequestDate.HasValue
      ' Checking stores today's date at midnight, replacing any date already set. Unchecking
      ' stores Nothing. The assignment goes through the LeaveRequestDate setter, so the date
      ' change is recorded there, and the Boolean change is recorded separately below.
      Me.LeaveRequestDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
      RaisePropertyChanged(NameOf(LeaveRequestDate_IsChecked))
      RaisePropertyChanged(NameOf(LeaveRequestDate_Visible))
      Me.PropertyModified(NameOf(LeaveRequestDate_IsChecked), lvarOIR, True)
    End Set
  End Property

  Public Overrides ReadOnly Property LeaveRequestDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LeaveRequestDate))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then If LeaveRequestDate Is Nothing Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(LeaveRequestDate))
      ' Unlike the other fields, this one falls back to a language string when there is no user
      ' tooltip. The key is "LeaveRequestDate_ToolTip" and the default is "".
      If lvarTT = "" Then lvarTT = XperiosLanguage.GetLanguageString(NameOf(LeaveRequestDate_ToolTip),"")
      Return lvarTT
    End Get
  End Property

#End Region

#Region " LeaveRequestInfo "

  Public Overrides Property LeaveRequestInfo As String
    Set(value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.LeaveRequestInfo
      If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, NameOf(LeaveRequestInfo)) Then
        RaisePropertyChanged(NameOf(LeaveRequestInfo))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(LeaveRequestInfo), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestInfo
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(LeaveRequestInfo))
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(LeaveRequestInfo), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(LeaveRequestInfo),"Leave Request Info")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveRequestInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LeaveRequestInfo))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then If LeaveRequestInfo = "" Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(LeaveRequestInfo))
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " MultiDiscount "

  Public ReadOnly Property MultiDiscount_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(MultiDiscount), lvarStr) Then Return lvarStr
      ' Without a provider, "c" uses the thread's current culture, not the UI culture used for the
      ' dates. For example, 12.5 shows as 12.50 with that culture's currency symbol and placement.
      Return String.Format("{0:c}", Me.MultiDiscount)
    End Get
  End Property

  Public Overrides Property MultiDiscount() As Decimal
    Set(value As Decimal)
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.MultiDiscount
      If ChangePropertyValue(ItemModel.MultiDiscount, value, NameOf(MultiDiscount)) Then
        RaisePropertyChanged(NameOf(MultiDiscount))
        RaisePropertyChanged(NameOf(MultiDiscount_Formatted))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(MultiDiscount), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CDec(1)
      If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscount
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(MultiDiscount))
      ' For a Decimal, Return Nothing yields 0. A missing model therefore reads as zero, and the
      ' View-mode rule hides it.
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscount_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(MultiDiscount), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(MultiDiscount),"Multi Discount")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscount_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MultiDiscount))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' Zero counts as empty, so in View mode a real zero discount is hidden just like a
          ' missing one.
          If ViewMode = ViewModeEnum.View Then If MultiDiscount = 0 Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(MultiDiscount))
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " MultiDiscountType "

  Public Overrides Property MultiDiscountType As String
    Set(value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.MultiDiscountType
      If ChangePropertyValue(ItemModel.MultiDiscountType, value, NameOf(MultiDiscountType)) Then
        RaisePropertyChanged(NameOf(MultiDiscountType))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(MultiDiscountType), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscountType
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(MultiDiscountType))
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscountType_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(MultiDiscountType), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(MultiDiscountType),"Multi Discount Type")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscountType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MultiDiscountType))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then If MultiDiscountType = "" Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(MultiDiscountType))
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " MultiDiscountValue "

  Public ReadOnly Property MultiDiscountValue_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(MultiDiscountValue), lvarStr) Then Return lvarStr
      ' "{0}" uses the Single's default formatting with the current culture. For example, 0.25
      ' shows as "0.25" or "0,25" depending on the decimal separator.
      Return String.Format("{0}", Me.MultiDiscountValue)
    End Get
  End Property

  Public Overrides Property MultiDiscountValue() As Single
    Set(value As Single)
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.MultiDiscountValue
      If ChangePropertyValue(ItemModel.MultiDiscountValue, value, NameOf(MultiDiscountValue)) Then
        RaisePropertyChanged(NameOf(MultiDiscountValue))
        RaisePropertyChanged(NameOf(MultiDiscountValue_Formatted))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(MultiDiscountValue), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CSng(1)
      If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscountValue
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of Single)(NameOf(MultiDiscountValue))
      ' For a Single, Nothing converts to 0.
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscountValue_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(MultiDiscountValue), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(MultiDiscountValue),"Multi Discount Value")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscountValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MultiDiscountValue))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' This is an exact comparison with 0, so any non-zero value, however small, keeps the
          ' field visible in View mode.
          If ViewMode = ViewModeEnum.View Then If MultiDiscountValue = 0 Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(MultiDiscountValue))
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " Narrative "

  Public Overrides Property Narrative As String
    Set(value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.Narrative
      If ChangePropertyValue(ItemModel.Narrative, value, NameOf(Narrative)) Then
        RaisePropertyChanged(NameOf(Narrative))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(Narrative), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.Narrative
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(Narrative))
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property Narrative_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(Narrative), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(Narrative),"Narrative")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides ReadOnly Property Narrative_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Narrative))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then If Narrative = "" Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Narrative_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(Narrative))
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " OfferDate "

  Public ReadOnly Property OfferDate_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(OfferDate), lvarStr) Then Return lvarStr
      If Me.OfferDate Is Nothing Then Return ""
      Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OfferDate.Value)
    End Get
  End Property

  Public Overrides Property OfferDate() As DateTime?
    Set(value As DateTime?)
      If ItemModel Is Nothing Then Exit Property
      Dim lvarOIR = ItemModel.OfferDate
      ' Changing the date affects both its formatted text and its View-mode visibility, so both
      ' are refreshed with it.
      If ChangePropertyValue(ItemModel.OfferDate, value, NameOf(OfferDate)) Then
        RaisePropertyChanged(NameOf(OfferDate))
        RaisePropertyChanged(NameOf(OfferDate_Formatted))
        RaisePropertyChanged(NameOf(OfferDate_Visible))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(NameOf(OfferDate), lvarOIR, True)
    End Set
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then Return ItemModel.OfferDate
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of DateTime?)(NameOf(OfferDate))
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property OfferDate_Label As String
    Get
      Dim lvarDsc As String = ""
      If UserGetLabelDsc(NameOf(OfferDate), lvarDsc) = False Then
        lvarDsc = XperiosLanguage.GetLanguageString(NameOf(OfferDate),"Offer Date")
      End If
      Return lvarDsc
    End Get
  End Property

  Public Overrides Property OfferDate_IsChecked() As Boolean
    Get
      Return OfferDate.HasValue
    End Get
    Set(value As Boolean)
      ' This is read before the assignment, so the recorded old state is the one before the
      ' toggle.
      Dim lvarOIR As Boolean = OfferDate.HasValue
      ' Checking stores today's date at midnight, replacing any existing offer date. Unchecking
      ' stores Nothing. The OfferDate setter records the date change, and the Boolean change is
      ' recorded below.
      Me.OfferDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
      RaisePropertyChanged(NameOf(OfferDate_IsChecked))
      RaisePropertyChanged(NameOf(OfferDate_Visible))
      Me.PropertyModified(NameOf(OfferDate_IsChecked), lvarOIR, True)
    End Set
  End Property

  Public Overrides ReadOnly Property OfferDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(OfferDate))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then If OfferDate Is Nothing Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property OfferDate_ToolTip As String
    Get
      Dim lvarTT As String = UserDefinedToolTip(NameOf(OfferDate))
      If lvarTT = "" Then lvarTT = ""
      Return lvarTT
    End Get
  End Property

#End Region

#Region " PupilID "

  ''' <summary>
  ''' There is no setter, so PupilID is only ever read from the model or the lookup.
  ''' </summary>
  Public Overrides ReadOnly Property PupilID() As Guid?
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.PupilID
      If LKEventDelegateViewModel IsNot Nothing Then Return LKEventDelegateViewModel.GetValue(Of Guid?)(NameOf(PupilID))
      Return Nothing
    End Get
  End Property

#End Region

#End Region
  
End Class
