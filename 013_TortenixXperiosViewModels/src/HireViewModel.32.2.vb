Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ViewModels.LKHireViewModel
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels.GlobalModule
Imports Tortenix.Core

Partial Public Class HireViewModel
    Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

    ''' <summary>
    ''' Read-only view of the hire this record was transferred from. Every value is read through
    ''' TransferedFrom_HireLK, and each field comes with a label, a visibility flag and, for dates
    ''' and numbers, formatted text. None of these properties has a setter, so nothing here writes
    ''' back to that hire.
    ''' </summary>
    <VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property TransferedFrom_ResourceType() As Guid? 
                Get
                    ' In the designer no hire record is loaded, so a fixed sample is returned. The
                    ' sample is not Nothing, so the Visible rule below shows the field in browse
                    ' mode at design time.
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        ' The null-conditional gives Nothing when no transferred-from hire is
                        ' linked. The browse-mode rule in TransferedFrom_ResourceType_Visible then
                        ' hides the field.
                        Return Me.TransferedFrom_HireLK?.ResourceType 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_ResourceType_Label As String
                   Get
                      Dim txt As String = ""
                      ' A per-user label from UserGetLabelDsc wins. The shared translation is used
                      ' only when that call returns False. The translation key is the plain column
                      ' name without the TransferedFrom_ prefix, so this label shares its
                      ' translation with the ordinary hire field of the same name. The second
                      ' argument is the fallback text.
                      If UserGetLabelDsc("TransferedFrom_ResourceType", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("ResourceType","Resource Type")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_ResourceType_Visible As Boolean
            Get
              ' An explicit Visible or Invisible from user code decides outright. Any other result
              ' falls to the default rule: in browse mode an empty value is hidden, and in every
              ' other view mode the field is shown even when empty. The same rule repeats for
              ' every field below, and only the emptiness test changes.
              Select Case UserCodeCheckVisibility("TransferedFrom_ResourceType")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_ResourceType Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property TransferedFrom_Quantity() As Integer 
                Get
                    ' The sample 1 is nonzero, so the zero test in TransferedFrom_Quantity_Visible
                    ' shows the field at design time.
                    If Bootstrapper.IsDesignMode Then
                        Return 1
                    Else
                        Return Me.TransferedFrom_HireLK?.Quantity 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Quantity_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Quantity", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Quantity","Quantity")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Quantity_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Quantity")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' A quantity of 0 counts as empty, so a real zero quantity is hidden in browse mode
              ' just like a missing one. For example, 0 is hidden and 1 is shown.
              If Me.TransferedFrom_Quantity = 0 Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property TransferedFrom_Booker() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.Booker 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Booker_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Booker", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Booker","Booker")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Booker_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Booker")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_Booker Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property TransferedFrom_Debtor() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.Debtor 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Debtor_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Debtor", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Debtor","Debtor")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Debtor_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Debtor")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_Debtor Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate() As DateTime? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return DateTime.Parse("01-Jan-2000")
                    Else
                        Return Me.TransferedFrom_HireLK?.LeaveRequestNotificationDate 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted As String
                   Get
                      Dim txt As String = ""
                      ' A user formatter that returns True supplies the text unchanged, and the
                      ' default date format below is skipped.
                      If UserGetFormattedValue("TransferedFrom_LeaveRequestNotificationDate", txt) = False Then
                      ' "Is Nothing = False" means IsNot Nothing, because Is binds before =. A
                      ' missing date leaves the text as "". The date follows CurrentUICulture with
                      ' a two-digit year, so 1 January 2000 shows as "01-Jan-00" under an English
                      ' UI culture, and the month name changes with the UI language.
                      If Me.TransferedFrom_LeaveRequestNotificationDate Is Nothing = False Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",Me.TransferedFrom_LeaveRequestNotificationDate)
                      End If
                      Return txt
                   End Get
                End Property
                Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_LeaveRequestNotificationDate", txt) = False Then
                      ' The fallback label here is "Notification", not a spaced form of the column
                      ' name, so the key and the default text differ for this field.
                      txt = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate","Notification")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestNotificationDate")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_LeaveRequestNotificationDate Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate() As DateTime? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return DateTime.Parse("01-Jan-2000")
                    Else
                        Return Me.TransferedFrom_HireLK?.LeaveRequestDate 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_LeaveRequestDate_Formatted As String
                   Get
                      Dim txt As String = ""
                      If UserGetFormattedValue("TransferedFrom_LeaveRequestDate", txt) = False Then
                      ' Same rule as the notification date: no text when the date is missing,
                      ' dd-MMM-yy in the UI culture otherwise.
                      If Me.TransferedFrom_LeaveRequestDate Is Nothing = False Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",Me.TransferedFrom_LeaveRequestDate)
                      End If
                      Return txt
                   End Get
                End Property
                Public ReadOnly Property TransferedFrom_LeaveRequestDate_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_LeaveRequestDate", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("LeaveRequestDate","Leave Request Date")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestDate")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_LeaveRequestDate Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo() As String 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(LeaveRequestInfo Value)"
                    Else
                        Return Me.TransferedFrom_HireLK?.LeaveRequestInfo 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_LeaveRequestInfo", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("LeaveRequestInfo","Leave Request Info")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' VB's string = treats Nothing as equal to "", so this one test hides both a missing
              ' transferred-from hire and an empty text.
              If Me.TransferedFrom_LeaveRequestInfo = "" Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo() As String 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(LeaveReasonInfo Value)"
                    Else
                        Return Me.TransferedFrom_HireLK?.LeaveReasonInfo 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("LeaveReasonInfo","Leave Reason Info")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReasonInfo")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' As with LeaveRequestInfo, both Nothing and "" count as empty here.
              If Me.TransferedFrom_LeaveReasonInfo = "" Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.ActivityRate 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_ActivityRate_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_ActivityRate", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("ActivityRate","Activity Rate")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_ActivityRate_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRate")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_ActivityRate Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "VATCode")>
    Public ReadOnly Property TransferedFrom_VATCode() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.VATCode 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_VATCode_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_VATCode", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("VATCode","VATCode")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_VATCode_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_VATCode")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_VATCode Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "VATRate")>
    Public ReadOnly Property TransferedFrom_VATRate() As Single 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return 1
                    Else
                        ' The design-time sample 1 is nonzero, so the rate shows in browse mode at
                        ' design time.
                        Return Me.TransferedFrom_HireLK?.VATRate 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_VATRate_Formatted As String
                   Get
                      Dim txt As String = ""
                      If UserGetFormattedValue("TransferedFrom_VATRate", txt) = False Then
                      ' "{0}" with no format provider uses CurrentCulture and adds no percent sign
                      ' and no fixed decimals. A rate of 20 shows as "20", and 17.5 shows as
                      ' "17.5", or "17,5" where the comma is the decimal separator.
                      txt = String.Format("{0}",Me.TransferedFrom_VATRate)
                      End If
                      Return txt
                   End Get
                End Property
                Public ReadOnly Property TransferedFrom_VATRate_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_VATRate", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("VATRate","VATRate")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_VATRate_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_VATRate")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' A rate of exactly 0 counts as empty, so a zero rate is hidden in browse mode even
              ' though the formatted text would be "0".
              If Me.TransferedFrom_VATRate = 0 Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Fee")>
    Public ReadOnly Property TransferedFrom_Fee() As Decimal 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return 1
                    Else
                        Return Me.TransferedFrom_HireLK?.Fee 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Fee_Formatted As String
                   Get
                      Dim txt As String = ""
                      If UserGetFormattedValue("TransferedFrom_Fee", txt) = False Then
                      ' "{0:c}" without a provider uses CurrentCulture, not the CurrentUICulture
                      ' used by the date fields. The currency symbol and separators therefore
                      ' follow the regional setting: 12.5 shows as "£12.50" under en-GB and as
                      ' "12,50 €" under de-DE.
                      txt = String.Format("{0:c}",Me.TransferedFrom_Fee)
                      End If
                      Return txt
                   End Get
                End Property
                Public ReadOnly Property TransferedFrom_Fee_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Fee", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Fee","Fee")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Fee_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Fee")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' A fee of 0 is treated as empty and hidden in browse mode, although
              ' TransferedFrom_Fee_Formatted would still render it as a currency zero. Any nonzero
              ' fee, negative included, is shown.
              If Me.TransferedFrom_Fee = 0 Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.Remission 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Remission_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Remission", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Remission","Remission")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Remission_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Remission")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' Remission is tested for Nothing, independently of TransferedFrom_RemissionAmt. One
              ' can be shown while the other is hidden.
              If Me.TransferedFrom_Remission Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "RemissionAmt")>
    Public ReadOnly Property TransferedFrom_RemissionAmt() As Decimal 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return 1
                    Else
                        Return Me.TransferedFrom_HireLK?.RemissionAmt 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_RemissionAmt_Formatted As String
                   Get
                      Dim txt As String = ""
                      If UserGetFormattedValue("TransferedFrom_RemissionAmt", txt) = False Then
                      ' Same currency formatting as TransferedFrom_Fee_Formatted, so the symbol
                      ' follows CurrentCulture rather than the UI language.
                      txt = String.Format("{0:c}",Me.TransferedFrom_RemissionAmt)
                      End If
                      Return txt
                   End Get
                End Property
                Public ReadOnly Property TransferedFrom_RemissionAmt_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_RemissionAmt", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("RemissionAmt","Remission Amt")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_RemissionAmt_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_RemissionAmt")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' A remission amount of 0 is hidden in browse mode. Any nonzero amount, negative
              ' included, is shown.
              If Me.TransferedFrom_RemissionAmt = 0 Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property TransferedFrom_Bursary1() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.Bursary1 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Bursary1_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Bursary1", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Bursary1","Bursary 1")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Bursary1_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' Bursary1 and Bursary2 are separate references, and each one is hidden on its own
              ' when it is Nothing.
              If Me.TransferedFrom_Bursary1 Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


    <VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Return Me.TransferedFrom_HireLK?.Bursary2 
                    End If
                End Get
             End Property

                Public ReadOnly Property TransferedFrom_Bursary2_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Bursary2", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Bursary2","Bursary 2")
                      End If
                      Return txt
                   End Get
                End Property

        Public ReadOnly Property TransferedFrom_Bursary2_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              If Me.TransferedFrom_Bursary2 Is Nothing Then
                  Return False
              Else
                  Return True
              End If
            Else
               Return True
            End If
         End Select
   
            End Get
        End Property


End Class
