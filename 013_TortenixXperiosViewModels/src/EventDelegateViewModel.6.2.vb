' Supplies the display members of the event delegate view model for the leave, discount, narrative
' and offer fields: visibility flags, formatted text and date check-box toggles. Each visibility
' getter asks UserCodeCheckVisibility first and applies its own rule only on UseDefault; in View
' mode that rule hides a field whose value is empty, zero or Nothing. Each formatted getter lets
' UserGetFormattedValue supply the text before applying its own format. Each check-box setter
' writes the date, then raises change notices so bound visibility refreshes.
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class EventDelegateViewModel

#Region " Fields "

#End Region

#Region " Properties "

#Region " LeaveReasonInfo "



  ''' <summary>
  ''' Hide and Visible from the user hook win outright, and any unrecognised result hides the field.
  ''' </summary>
  Public Overrides ReadOnly Property LeaveReasonInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LeaveReasonInfo))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' The Else belongs to the inner If, so in View mode this line always returns. VB string
          ' equality treats Nothing as equal to "", so a Nothing reason is hidden too. Outside
          ' View mode the field shows even when empty, so it can be filled in.
          If ViewMode = ViewModeEnum.View Then If LeaveReasonInfo = "" Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#Region " LeaveRequestDate "

  ''' <summary>
  ''' Returns "" for a missing date, otherwise a two-digit day, abbreviated month name and two-digit
  ''' year, with the month name taken from the UI culture.
  ''' </summary>
  Public ReadOnly Property LeaveRequestDate_Formatted() As String
    Get
      Dim lvarStr As String = ""
      ' The hook fills lvarStr by reference; when it returns True, that text is used unchanged,
      ' even if empty.
      If UserGetFormattedValue(NameOf(LeaveRequestDate), lvarStr) Then Return lvarStr
      If Me.LeaveRequestDate Is Nothing Then Return ""
      Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate.Value)
    End Get
  End Property



  ''' <summary>
  ''' Checked simply means the nullable date holds a value, so the check box and the date cannot
  ''' drift apart.
  ''' </summary>
  Public Overrides Property LeaveRequestDate_IsChecked() As Boolean
    Get
      Return LeaveRequestDate.HasValue
    End Get
    Set(value As Boolean)
      ' Read before the assignment so the modification record gets the checked state from before
      ' this change.
      Dim lvarOIR As Boolean = LeaveRequestDate.HasValue
      ' Checking stores today's date at midnight and replaces any date already held; unchecking
      ' clears it. CType(Nothing, DateTime?) keeps both branches nullable, since a bare Nothing
      ' would become DateTime.MinValue.
      Me.LeaveRequestDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
      RaisePropertyChanged(NameOf(LeaveRequestDate_IsChecked))
      ' Visible is raised as well because in View mode its result depends on whether the date is
      ' Nothing.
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
          ' Same rule as the text fields, except that an unset date is Nothing rather than "".
          If ViewMode = ViewModeEnum.View Then If LeaveRequestDate Is Nothing Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#Region " LeaveRequestInfo "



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


#End Region

#Region " MultiDiscount "

  Public ReadOnly Property MultiDiscount_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(MultiDiscount), lvarStr) Then Return lvarStr
      ' Uses the thread's current culture, not the UI culture used for dates; for example, 12.5
      ' gives "$12.50" under en-US.
      Return String.Format("{0:c}", Me.MultiDiscount)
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
          ' A discount of exactly 0 counts as absent and is hidden in View mode.
          If ViewMode = ViewModeEnum.View Then If MultiDiscount = 0 Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#Region " MultiDiscountType "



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


#End Region

#Region " MultiDiscountValue "

  Public ReadOnly Property MultiDiscountValue_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(MultiDiscountValue), lvarStr) Then Return lvarStr
      ' With no format specifier, the number appears as its default string; for example, 2.5 shows
      ' as "2.5" under en-US.
      Return String.Format("{0}", Me.MultiDiscountValue)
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
          If ViewMode = ViewModeEnum.View Then If MultiDiscountValue = 0 Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#Region " Narrative "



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


#End Region

#Region " OfferDate "

  Public ReadOnly Property OfferDate_Formatted() As String
    Get
      Dim lvarStr As String = ""
      If UserGetFormattedValue(NameOf(OfferDate), lvarStr) Then Return lvarStr
      If Me.OfferDate Is Nothing Then Return ""
      ' Same layout and UI-culture month name as LeaveRequestDate_Formatted.
      Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OfferDate.Value)
    End Get
  End Property



  Public Overrides Property OfferDate_IsChecked() As Boolean
    Get
      Return OfferDate.HasValue
    End Get
    Set(value As Boolean)
      Dim lvarOIR As Boolean = OfferDate.HasValue
      ' Mirrors LeaveRequestDate_IsChecked: checking overwrites OfferDate with today's date, and
      ' unchecking clears it.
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
          ' An unset OfferDate hides the field only in View mode.
          If ViewMode = ViewModeEnum.View Then If OfferDate Is Nothing Then Return False Else Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#Region " PupilID "


#End Region

#End Region
  
End Class
