' Exposes the goods and VAT values of the linked ProgressedFrom_GroupMemberLK record as read-only
' view-model properties, each paired with companion properties for formatted text, a caption and,
' for goods value, visibility. Each companion first offers a user hook (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility) the chance to supply the answer, and falls back to
' built-in defaults only when the hook returns False. The companions read the value property, so
' they follow the linked record's current value on every get.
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

























    <VSEditor("tblGroupMember", "GoodsValue")>
   Public ReadOnly Property ProgressedFrom_GoodsValue As Decimal
       Get
           ' In design mode a fixed 1 is returned so designers show a non-zero sample without
           ' needing a linked record.
           If IsDesignMode Then
               ProgressedFrom_GoodsValue = 1
           Else
               ProgressedFrom_GoodsValue = ProgressedFrom_GroupMemberLK?.GoodsValue
           End If
       End Get
   End Property


    Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
        Get
            Dim strTemp As String = ""
            ' The hook fills strTemp by reference; a False return means it did not handle the
            ' value, so currency formatting applies.
            If UserGetFormattedValue(NameOf(ProgressedFrom_GoodsValue), strTemp) = False Then
                ' The "c" specifier uses the current culture, so 1234.5 renders as $1,234.50 under
                ' en-US.
                strTemp = String.Format("{0:c}", ProgressedFrom_GoodsValue)
            End If
            ProgressedFrom_GoodsValue_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Label As String
        Get
            Dim strTemp As String = ""
            ' The language table is asked for "GoodsValue", with "Goods Value" used when no
            ' translation exists.
            If UserGetLabelDsc(NameOf(ProgressedFrom_GoodsValue), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            ProgressedFrom_GoodsValue_Label = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Visible As Boolean
        Get
            ' Hidden and Visible from the hook are final; only Automatic lets the view mode and
            ' value decide.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_GoodsValue_Visible = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_GoodsValue_Visible = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Consult
                            ' In Consult mode a zero goods value is hidden, so a value of 0 gives
                            ' False and 12.50 gives True; every other view mode shows the field.
                            If ProgressedFrom_GoodsValue = 0 Then
                                ProgressedFrom_GoodsValue_Visible = False
                            Else
                                ProgressedFrom_GoodsValue_Visible = True
                            End If

                        Case Else
                            ProgressedFrom_GoodsValue_Visible = True
                    End Select
                ' Any visibility result other than the three handled ones hides the field.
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
            ' Same pattern as goods value: the user hook first, then current-culture currency
            ' formatting.
            If UserGetFormattedValue(NameOf(ProgressedFrom_VATValue), strTemp) = False Then
                strTemp = String.Format("{0:c}", ProgressedFrom_VATValue)
            End If
            ProgressedFrom_VATValue_Formatted = strTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Label As String
        Get
            Dim strTemp As String = ""
            ' With no user label, the language table is asked for "VATValue", falling back to the
            ' same text.
            If UserGetLabelDsc(NameOf(ProgressedFrom_VATValue), strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            ProgressedFrom_VATValue_Label = strTemp
        End Get
    End Property












End Class
