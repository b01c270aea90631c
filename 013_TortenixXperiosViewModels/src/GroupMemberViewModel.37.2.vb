Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Microsoft.VisualStudio.Threading
Imports Microsoft.Win32
Imports System.Xml
Imports System.Data.Common
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each ProgressedFrom_ field below follows the same pattern. There is a read-only value taken
    ''' from ProgressedFrom_GroupMemberLK, a _Label caption and a _Visible rule; dates, amounts and
    ''' XML also have a _Formatted text. Every getter works its result out again on each read, with
    ''' nothing stored, so all of them follow whatever record ProgressedFrom_GroupMemberLK holds at
    ''' that moment.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
   Public ReadOnly Property ProgressedFrom_LeaveRequestInfo As String
       Get
           ' Design mode returns a fixed marker text, so the designer has something to show
           ' without a loaded record. The Consult rule then sees a non-empty value and keeps the
           ' field visible.
           If IsDesignMode Then
               ProgressedFrom_LeaveRequestInfo = "(LeaveRequestInfo Value)"
           Else
               ' ?. yields Nothing when no source membership is loaded, so the getter returns
               ' Nothing instead of throwing.
               ProgressedFrom_LeaveRequestInfo = ProgressedFrom_GroupMemberLK?.LeaveRequestInfo
           End If
       End Get
   End Property

    ''' <summary>
    ''' The caption is worked out on every read, so a change in language or in the user's label
    ''' settings shows on the next binding refresh.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Label As String
        Get
            Dim strTemp As String = ""
            ' When UserGetLabelDsc returns True, the caption is strTemp as it stands after the
            ' call. On False, the language lookup uses the bare column name, without the
            ' ProgressedFrom_ prefix, as key, and falls back to the English text given.
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveRequestInfo), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            ProgressedFrom_LeaveRequestInfo_Label = strTemp
        End Get
    End Property

    ''' <summary>
    ''' Under Automatic, Consult mode hides the field when its value is empty; every other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            ' The key passed to the hook is the property name, taken with NameOf. Renaming this
            ' property changes the key, so any setting the hooks look up under the old name stops
            ' matching. The same holds for the label and format hooks.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveRequestInfo))
                ' Hidden and Visible are explicit overrides: they ignore both ViewMode and the
                ' value. Only Automatic looks at either.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_LeaveRequestInfo_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_LeaveRequestInfo_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' In Visual Basic a String compared with "" is also True when it is
                            ' Nothing. So both an empty text and a missing
                            ' ProgressedFrom_GroupMemberLK hide the field here.
                            If ProgressedFrom_LeaveRequestInfo = "" Then
                                ProgressedFrom_LeaveRequestInfo_Visible = False
                            Else
                                ProgressedFrom_LeaveRequestInfo_Visible = True
                            End If

                        ' Outside Consult mode the field always shows, even when its value is
                        ' empty, so an empty field still appears there.
                        Case Else
                            ProgressedFrom_LeaveRequestInfo_Visible = True
                    End Select
                ' Any CheckVisibilityEnum value other than the three above hides the field.
                Case Else
                    ProgressedFrom_LeaveRequestInfo_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
   Public ReadOnly Property ProgressedFrom_LeaveReasonInfo As String
       Get
           If IsDesignMode Then
               ProgressedFrom_LeaveReasonInfo = "(LeaveReasonInfo Value)"
           Else
               ProgressedFrom_LeaveReasonInfo = ProgressedFrom_GroupMemberLK?.LeaveReasonInfo
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Label As String
        Get
            Dim strTemp As String = ""
            ' The language key is the bare column name, so this caption follows the language entry
            ' for LeaveReasonInfo, not one for the ProgressedFrom_ name.
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveReasonInfo), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            ProgressedFrom_LeaveReasonInfo_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_LeaveReasonInfo_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_LeaveReasonInfo_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' A leave reason text that is Nothing or empty hides the field in
                            ' Consult mode even when the LeaveReason key below is set; the two
                            ' fields are judged separately.
                            If ProgressedFrom_LeaveReasonInfo = "" Then
                                ProgressedFrom_LeaveReasonInfo_Visible = False
                            Else
                                ProgressedFrom_LeaveReasonInfo_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_LeaveReasonInfo_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_LeaveReasonInfo_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "LeaveReason")>
   Public ReadOnly Property ProgressedFrom_LeaveReason As Guid?
       Get
           If IsDesignMode Then
               ' The design-time placeholder has a value, so HasValue is True and the designer
               ' shows the field in Consult mode.
               ProgressedFrom_LeaveReason = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_LeaveReason = ProgressedFrom_GroupMemberLK?.LeaveReason
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_LeaveReason_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveReason), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            ProgressedFrom_LeaveReason_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveReason_Visible As Boolean
        Get
            ' The property name given to the hook is ProgressedFrom_LeaveReason, not the column
            ' name, so visibility settings for this field are kept apart from those for the column
            ' itself.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_LeaveReason_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_LeaveReason_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' HasValue is False both when the source record has no LeaveReason and
                            ' when ProgressedFrom_GroupMemberLK is Nothing, because ?. yields
                            ' Nothing in both cases.
                            If ProgressedFrom_LeaveReason.HasValue = False Then
                                ProgressedFrom_LeaveReason_Visible = False
                            Else
                                ProgressedFrom_LeaveReason_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_LeaveReason_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_LeaveReason_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
   Public ReadOnly Property ProgressedFrom_ApplicationDateTime As DateTime
       Get
           ' The design-time date is not Date.MinValue, so the field stays visible in Consult mode
           ' in the designer.
           If IsDesignMode Then
               ProgressedFrom_ApplicationDateTime = CDate("01-Jan-2000")
           Else
               ProgressedFrom_ApplicationDateTime = ProgressedFrom_GroupMemberLK?.ApplicationDateTime
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Formatted As String
        Get
            Dim strTemp As String = ""
            ' When UserGetFormattedValue returns True, its strTemp is used as is and the
            ' culture-based format below is skipped.
            If UserGetFormattedValue(NameOf(ProgressedFrom_ApplicationDateTime), strTemp) = False Then
                ' This fallback formats with CurrentUICulture, so month names follow the display
                ' language. The currency fields use the regional culture instead. Under en-GB, 1
                ' January 2000 gives "01-Jan-00"; the two-digit year drops the century.
                strTemp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ApplicationDateTime)
            End If
            ProgressedFrom_ApplicationDateTime_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_ApplicationDateTime), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            ProgressedFrom_ApplicationDateTime_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_ApplicationDateTime_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_ApplicationDateTime_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' Date.MinValue is the unset marker. Any other date shows the field,
                            ' including the design-time 1 January 2000.
                            If ProgressedFrom_ApplicationDateTime = Date.MinValue Then
                                ProgressedFrom_ApplicationDateTime_Visible = False
                            Else
                                ProgressedFrom_ApplicationDateTime_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_ApplicationDateTime_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_ApplicationDateTime_Visible = False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength here is 20, against 1000 for the two leave texts above.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
   Public ReadOnly Property ProgressedFrom_ApplicationRef As String
       Get
           If IsDesignMode Then
               ProgressedFrom_ApplicationRef = "(ApplicationRef Value)"
           Else
               ProgressedFrom_ApplicationRef = ProgressedFrom_GroupMemberLK?.ApplicationRef
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_ApplicationRef_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_ApplicationRef), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            ProgressedFrom_ApplicationRef_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_ApplicationRef_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_ApplicationRef_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' A reference that is Nothing or empty hides the field in Consult
                            ' mode; any other text, even blank spaces, shows it.
                            If ProgressedFrom_ApplicationRef = "" Then
                                ProgressedFrom_ApplicationRef_Visible = False
                            Else
                                ProgressedFrom_ApplicationRef_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_ApplicationRef_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_ApplicationRef_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
   Public ReadOnly Property ProgressedFrom_AdditionalInformationForm As Guid?
       Get
           If IsDesignMode Then
               ProgressedFrom_AdditionalInformationForm = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_AdditionalInformationForm = ProgressedFrom_GroupMemberLK?.AdditionalInformationForm
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_AdditionalInformationForm), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            ProgressedFrom_AdditionalInformationForm_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_AdditionalInformationForm_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_AdditionalInformationForm_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' Only the presence of a form key is tested here, whatever the XML
                            ' content below holds. The XML field has its own rule, so either can
                            ' show without the other.
                            If ProgressedFrom_AdditionalInformationForm.HasValue = False Then
                                ProgressedFrom_AdditionalInformationForm_Visible = False
                            Else
                                ProgressedFrom_AdditionalInformationForm_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_AdditionalInformationForm_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_AdditionalInformationForm_Visible = False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This field allows up to 10000 characters, the largest limit in this class.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
   Public ReadOnly Property ProgressedFrom_AdditionalInformationXML As String
       Get
           If IsDesignMode Then
               ProgressedFrom_AdditionalInformationXML = "(AdditionalInformationXML Value)"
           Else
               ProgressedFrom_AdditionalInformationXML = ProgressedFrom_GroupMemberLK?.AdditionalInformationXML
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Formatted As String
        Get
            Dim strTemp As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_AdditionalInformationXML), strTemp) = False Then
                ' The raw XML goes through CoreFunctions.FormatXMLContent for display. The
                ' visibility rule below tests the raw string, not this text.
                strTemp = CoreFunctions.FormatXMLContent(ProgressedFrom_AdditionalInformationXML)
            End If
            ProgressedFrom_AdditionalInformationXML_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_AdditionalInformationXML), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            ProgressedFrom_AdditionalInformationXML_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AdditionalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_AdditionalInformationXML_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_AdditionalInformationXML_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' The test is on the raw string, so content made only of whitespace
                            ' counts as a value and shows the field.
                            If ProgressedFrom_AdditionalInformationXML = "" Then
                                ProgressedFrom_AdditionalInformationXML_Visible = False
                            Else
                                ProgressedFrom_AdditionalInformationXML_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_AdditionalInformationXML_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_AdditionalInformationXML_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "AuditionApplicant")>
   Public ReadOnly Property ProgressedFrom_AuditionApplicant As Guid?
       Get
           If IsDesignMode Then
               ProgressedFrom_AuditionApplicant = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_AuditionApplicant = ProgressedFrom_GroupMemberLK?.AuditionApplicant
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_AuditionApplicant_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_AuditionApplicant), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            ProgressedFrom_AuditionApplicant_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_AuditionApplicant_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_AuditionApplicant_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' As with the other Guid? fields, a missing source record and an unset
                            ' AuditionApplicant both hide the field in Consult mode.
                            If ProgressedFrom_AuditionApplicant.HasValue = False Then
                                ProgressedFrom_AuditionApplicant_Visible = False
                            Else
                                ProgressedFrom_AuditionApplicant_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_AuditionApplicant_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_AuditionApplicant_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "Debtor")>
   Public ReadOnly Property ProgressedFrom_Debtor As Guid?
       Get
           If IsDesignMode Then
               ProgressedFrom_Debtor = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_Debtor = ProgressedFrom_GroupMemberLK?.Debtor
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_Debtor_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Debtor), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            ProgressedFrom_Debtor_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Debtor_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Debtor_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' Debtor is tested on its own, independent of the amounts below, so a
                            ' debtor can show while every amount is hidden as zero.
                            If ProgressedFrom_Debtor.HasValue = False Then
                                ProgressedFrom_Debtor_Visible = False
                            Else
                                ProgressedFrom_Debtor_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_Debtor_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_Debtor_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "ActivityRate")>
   Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
       Get
           If IsDesignMode Then
               ProgressedFrom_ActivityRate = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_ActivityRate = ProgressedFrom_GroupMemberLK?.ActivityRate
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_ActivityRate), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            ProgressedFrom_ActivityRate_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_ActivityRate_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_ActivityRate_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' The rate is tested only for presence. A zero GoodsValue or VATValue
                            ' does not affect whether the rate shows.
                            If ProgressedFrom_ActivityRate.HasValue = False Then
                                ProgressedFrom_ActivityRate_Visible = False
                            Else
                                ProgressedFrom_ActivityRate_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_ActivityRate_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_ActivityRate_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "GoodsValue")>
   Public ReadOnly Property ProgressedFrom_GoodsValue As Decimal
       Get
           If IsDesignMode Then
               ' The design-time value 1 is nonzero, so the Consult check keeps the field visible
               ' in the designer and the currency text can be previewed.
               ProgressedFrom_GoodsValue = 1
           Else
               ProgressedFrom_GoodsValue = ProgressedFrom_GroupMemberLK?.GoodsValue
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
        Get
            Dim strTemp As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_GoodsValue), strTemp) = False Then
                ' "{0:c}" with no provider uses CurrentCulture, not the CurrentUICulture used for
                ' the date field. When the two cultures differ, the currency symbol and separators
                ' follow the regional setting rather than the display language. Under en-GB,
                ' 1234.5 gives "£1,234.50" and the design-time 1 gives "£1.00".
                strTemp = String.Format("{0:c}", ProgressedFrom_GoodsValue)
            End If
            ProgressedFrom_GoodsValue_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_GoodsValue), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            ProgressedFrom_GoodsValue_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_GoodsValue_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_GoodsValue_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' A real zero amount is hidden in Consult mode just like an unset one,
                            ' because a Decimal cannot tell them apart.
                            If ProgressedFrom_GoodsValue = 0 Then
                                ProgressedFrom_GoodsValue_Visible = False
                            Else
                                ProgressedFrom_GoodsValue_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_GoodsValue_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_GoodsValue_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "VATValue")>
   Public ReadOnly Property ProgressedFrom_VATValue As Decimal
       Get
           If IsDesignMode Then
               ProgressedFrom_VATValue = 1
           Else
               ProgressedFrom_VATValue = ProgressedFrom_GroupMemberLK?.VATValue
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_VATValue_Formatted As String
        Get
            Dim strTemp As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_VATValue), strTemp) = False Then
                ' Same CurrentCulture rule as GoodsValue: a VAT of 20 under en-GB gives "£20.00".
                strTemp = String.Format("{0:c}", ProgressedFrom_VATValue)
            End If
            ProgressedFrom_VATValue_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_VATValue), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            ProgressedFrom_VATValue_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_VATValue_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_VATValue_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' Like GoodsValue, a VAT value of exactly 0 hides the field in Consult
                            ' mode, so a zero-rated line shows no VAT row.
                            If ProgressedFrom_VATValue = 0 Then
                                ProgressedFrom_VATValue_Visible = False
                            Else
                                ProgressedFrom_VATValue_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_VATValue_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_VATValue_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "Bursary1")>
   Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
       Get
           If IsDesignMode Then
               ProgressedFrom_Bursary1 = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_Bursary1 = ProgressedFrom_GroupMemberLK?.Bursary1
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Bursary1), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            ProgressedFrom_Bursary1_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Bursary1_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Bursary1_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' Bursary1 and Bursary1Amt are checked separately. A bursary with a
                            ' zero amount shows only the bursary, and an amount with no bursary
                            ' key shows only the amount.
                            If ProgressedFrom_Bursary1.HasValue = False Then
                                ProgressedFrom_Bursary1_Visible = False
                            Else
                                ProgressedFrom_Bursary1_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_Bursary1_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_Bursary1_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "Bursary2")>
   Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
       Get
           If IsDesignMode Then
               ProgressedFrom_Bursary2 = Guid.Parse("00000000-0000-0000-0000-000000000000")
           Else
               ProgressedFrom_Bursary2 = ProgressedFrom_GroupMemberLK?.Bursary2
           End If
       End Get
   End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Bursary2), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            ProgressedFrom_Bursary2_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Bursary2_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Bursary2_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' Bursary2 follows the same rule as Bursary1 and does not depend on
                            ' whether Bursary1 is set.
                            If ProgressedFrom_Bursary2.HasValue = False Then
                                ProgressedFrom_Bursary2_Visible = False
                            Else
                                ProgressedFrom_Bursary2_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_Bursary2_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_Bursary2_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "Bursary1Amt")>
   Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
       Get
           If IsDesignMode Then
               ProgressedFrom_Bursary1Amt = 1
           Else
               ProgressedFrom_Bursary1Amt = ProgressedFrom_GroupMemberLK?.Bursary1Amt
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim strTemp As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_Bursary1Amt), strTemp) = False Then
                ' A negative amount is shown in the culture's negative currency pattern. Under
                ' en-GB, -50 gives "-£50.00".
                strTemp = String.Format("{0:c}", ProgressedFrom_Bursary1Amt)
            End If
            ProgressedFrom_Bursary1Amt_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Bursary1Amt), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            ProgressedFrom_Bursary1Amt_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Bursary1Amt_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Bursary1Amt_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' A zero bursary amount is hidden in Consult mode even when Bursary1
                            ' itself is set.
                            If ProgressedFrom_Bursary1Amt = 0 Then
                                ProgressedFrom_Bursary1Amt_Visible = False
                            Else
                                ProgressedFrom_Bursary1Amt_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_Bursary1Amt_Visible = True
                    End Select
                Case Else
                    ProgressedFrom_Bursary1Amt_Visible = False
            End Select
        End Get
    End Property
    <VSEditor("tblGroupMember", "Bursary2Amt")>
   Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
       Get
           If IsDesignMode Then
               ProgressedFrom_Bursary2Amt = 1
           Else
               ProgressedFrom_Bursary2Amt = ProgressedFrom_GroupMemberLK?.Bursary2Amt
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim strTemp As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_Bursary2Amt), strTemp) = False Then
                ' Same CurrentCulture rule as the other amounts. Under en-GB, 0 gives "£0.00"
                ' here, even though the Consult rules hide zero amounts elsewhere.
                strTemp = String.Format("{0:c}", ProgressedFrom_Bursary2Amt)
            End If
            ProgressedFrom_Bursary2Amt_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Bursary2Amt), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            ProgressedFrom_Bursary2Amt_Label = strTemp
        End Get
    End Property
End Class
