' Exposes read-only, display-ready copies of fields from the hire this one was transferred from,
' for binding in the hire view. Each value property reads through TransferedFrom_HireLK with a
' null-conditional, returns a fixed sample when Bootstrapper.IsDesignMode is set, and is paired
' with a _Label property and a _Visible property. The three numeric amounts also get a _Formatted
' property. Label, format and visibility first ask the user-code hooks (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) with the prefixed property name, and fall back
' to built-in behaviour only when the hook declines.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ViewModels.LKHireViewModel
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels.GlobalModule
Imports Tortenix.Core

Partial Public Class HireViewModel



























        ''' <summary>
        ''' Decides visibility in two stages: the user-code hook can force the result, and otherwise
        ''' browse mode hides an empty value while any other view mode shows the field.
        ''' </summary>
        Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible As Boolean
            Get
              ' The hook gets the full prefixed name, so an override can target this
              ' transferred-from field without touching same-named fields elsewhere.
              Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               ' Any hook result other than Invisible or Visible falls through to the default rule
               ' below.
               Case Else
                  ' Outside Browse the field stays visible even when empty, so a form in any other
                  ' mode keeps its layout and shows blank fields.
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


    ''' <summary>
    ''' The attribute carries a maximum length of 1000, but this property only passes the source
    ''' text through and does no truncation or validation of its own.
    ''' </summary>
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo() As String 
                Get
                    ' In design mode no hire is loaded, so a recognisable placeholder lets the
                    ' designer show the field with text in it.
                    If Bootstrapper.IsDesignMode Then
                        Return "(LeaveReasonInfo Value)"
                    Else
                        ' When TransferedFrom_HireLK is Nothing, the null-conditional yields
                        ' Nothing instead of throwing, and the visibility test below then treats
                        ' it as empty.
                        Return Me.TransferedFrom_HireLK?.LeaveReasonInfo 
                    End If
                End Get
             End Property

                ''' <summary>
                ''' The label comes from the user hook when it supplies one, otherwise from the
                ''' language table under the bare column key, with the English text as the fallback.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label As String
                   Get
                      Dim txt As String = ""
                      ' When the hook returns True, txt is returned as it stands after the call,
                      ' and the language lookup is skipped.
                      If UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", txt) = False Then
                      ' The key drops the TransferedFrom_ prefix, so this label resolves to the
                      ' same language entry as any field keyed LeaveReasonInfo.
                      txt = XperiosLanguage.GetLanguageString("LeaveReasonInfo","Leave Reason Info")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' Uses the same override-then-default scheme as the other _Visible properties.
        ''' </summary>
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


    ''' <summary>
    ''' A nullable Guid reference taken from the source hire. It has no _Formatted property, so only
    ''' the raw value, label and visibility are exposed.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        ' A missing source hire and a source hire with no activity rate both come
                        ' back as Nothing, and the two cases look the same to callers.
                        Return Me.TransferedFrom_HireLK?.ActivityRate 
                    End If
                End Get
             End Property

                ''' <summary>
                ''' Falls back to the "ActivityRate" language key with "Activity Rate" as the
                ''' default text.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_ActivityRate_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_ActivityRate", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("ActivityRate","Activity Rate")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' Emptiness here is a Nothing test on the nullable Guid, unlike the string and numeric
        ''' fields, which compare against "" or 0.
        ''' </summary>
        Public ReadOnly Property TransferedFrom_ActivityRate_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRate")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' Example: in Browse with no source hire this returns False. In any other mode with
              ' the same data it returns True.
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






    ''' <summary>
    ''' VAT rate of the source hire as a Single. The value is shown through
    ''' TransferedFrom_VATRate_Formatted, and TransferedFrom_VATRate_Visible compares it with 0.
    ''' </summary>
    <VSEditor("tblHire", "VATRate")>
    Public ReadOnly Property TransferedFrom_VATRate() As Single 
                Get
                    ' The sample value 1 gives the designer a nonzero number to render and format.
                    If Bootstrapper.IsDesignMode Then
                        Return 1
                    Else
                        ' The design-time sample 1 is nonzero, so the rate shows in browse mode at
                        ' design time.
                        Return Me.TransferedFrom_HireLK?.VATRate 
                    End If
                End Get
             End Property

                ''' <summary>
                ''' Formatted text for the VAT rate. The user hook wins when it returns True, and
                ''' otherwise the built-in formatting below applies.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_VATRate_Formatted As String
                   Get
                      Dim txt As String = ""
                      ' The hook receives the prefixed name, so custom formatting can apply to the
                      ' transferred-from rate alone.
                      If UserGetFormattedValue("TransferedFrom_VATRate", txt) = False Then
                      ' "{0}" with no format provider uses CurrentCulture and adds no percent sign
                      ' and no fixed decimals. A rate of 20 shows as "20", and 17.5 shows as
                      ' "17.5", or "17,5" where the comma is the decimal separator.
                      txt = String.Format("{0}",Me.TransferedFrom_VATRate)
                      End If
                      Return txt
                   End Get
                End Property
                ''' <summary>
                ''' The default text "VATRate" has no space, unlike the other fallbacks in this
                ''' class, and it is what users see when neither the hook nor the language table
                ''' supplies a label.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_VATRate_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_VATRate", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("VATRate","VATRate")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' The numeric zero test applies only when the hook gives no explicit answer and the view
        ''' is in Browse mode.
        ''' </summary>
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


    ''' <summary>
    ''' Fee of the source hire as a Decimal, with currency formatting in
    ''' TransferedFrom_Fee_Formatted and a zero test in TransferedFrom_Fee_Visible.
    ''' </summary>
    <VSEditor("tblHire", "Fee")>
    Public ReadOnly Property TransferedFrom_Fee() As Decimal 
                Get
                    ' A sample of 1 gives the designer a nonzero fee to show, so at design time it
                    ' formats as one unit of the current currency.
                    If Bootstrapper.IsDesignMode Then
                        Return 1
                    Else
                        Return Me.TransferedFrom_HireLK?.Fee 
                    End If
                End Get
             End Property

                ''' <summary>
                ''' Currency text for the fee, unless the user hook supplies its own.
                ''' </summary>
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
                ''' <summary>
                ''' Uses the language key "Fee" with "Fee" as the default text.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_Fee_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Fee", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Fee","Fee")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' Override-then-default visibility, with zero counted as empty in Browse mode.
        ''' </summary>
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


    ''' <summary>
    ''' Nullable Guid reference to the source hire's remission, exposed raw with a label and
    ''' visibility but no formatted text.
    ''' </summary>
    <VSEditor("tblHire", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        ' Nothing when either the source hire or its remission is missing.
                        Return Me.TransferedFrom_HireLK?.Remission 
                    End If
                End Get
             End Property

                ''' <summary>
                ''' Uses the language key "Remission" with "Remission" as the default text.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_Remission_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Remission", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Remission","Remission")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' A Nothing reference is hidden only in Browse mode, and only when the hook leaves the
        ''' decision to the default rule.
        ''' </summary>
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


    ''' <summary>
    ''' Remission amount of the source hire as a Decimal, paired with currency text and a zero test
    ''' like TransferedFrom_Fee.
    ''' </summary>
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

                ''' <summary>
                ''' The user hook can replace the currency text. When it returns False, the default
                ''' currency format applies.
                ''' </summary>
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
                ''' <summary>
                ''' The default text "Remission Amt" keeps the abbreviation from the key.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_RemissionAmt_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_RemissionAmt", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("RemissionAmt","Remission Amt")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' Example: in Browse, an amount of 0 and no hook override gives False. In other view modes
        ''' the same amount gives True.
        ''' </summary>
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


    ''' <summary>
    ''' First bursary reference of the source hire as a nullable Guid.
    ''' </summary>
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

                ''' <summary>
                ''' Uses the language key "Bursary1" with "Bursary 1" as the default text.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_Bursary1_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Bursary1", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Bursary1","Bursary 1")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' Each bursary goes through the hook under its own name, so one can be forced visible or
        ''' hidden without affecting the other.
        ''' </summary>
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


    ''' <summary>
    ''' Second bursary reference of the source hire, read the same way as TransferedFrom_Bursary1.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2() As Guid? 
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        ' Nothing when there is no source hire as well as when that hire has no
                        ' second bursary.
                        Return Me.TransferedFrom_HireLK?.Bursary2 
                    End If
                End Get
             End Property

                ''' <summary>
                ''' Uses the language key "Bursary2" with "Bursary 2" as the default text.
                ''' </summary>
                Public ReadOnly Property TransferedFrom_Bursary2_Label As String
                   Get
                      Dim txt As String = ""
                      If UserGetLabelDsc("TransferedFrom_Bursary2", txt) = False Then
                      txt = XperiosLanguage.GetLanguageString("Bursary2","Bursary 2")
                      End If
                      Return txt
                   End Get
                End Property

        ''' <summary>
        ''' Same override-then-default visibility as TransferedFrom_Bursary1_Visible, evaluated on
        ''' its own value.
        ''' </summary>
        Public ReadOnly Property TransferedFrom_Bursary2_Visible As Boolean
            Get
              Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2")
              Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                  Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                  Return True
               Case Else
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
              ' In Browse mode a missing second bursary is hidden even when the first one is
              ' shown.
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
