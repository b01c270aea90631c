' Exposes the VAT rate and fee of the record in ProgressedFrom_TuitionApplicantLK as read-only
' values, each with a formatted string, a display label and a visibility flag. Each companion
' property first asks a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) and uses its own default only when the hook returns False or
' Notspecified. Both values read as 0 when the linked record is Nothing, and in a read-only view
' that also hides the field.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel







































































    <Core.VSEditor("tblTuitionApplicant", "VATRate")>
    Public ReadOnly Property ProgressedFrom_VATRate As Single
        Get
            ' Returning 1 in design mode gives a nonzero sample value, so a read-only design view
            ' does not hide the field.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            ' The null-conditional gives Nothing when no linked record is set, and If turns that
            ' into 0.
            Return If(ProgressedFrom_TuitionApplicantLK?.VATRate, 0)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
        Get
            Dim retValue As String = ""
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_VATRate", retValue)
            If bFound = False Then
                ' The default is the plain "{0}" format, so 0.2 prints as "0.2" or "0,2" depending
                ' on the current culture's decimal separator.
                retValue = String.Format("{0}", ProgressedFrom_VATRate)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_VATRate", retValue) = False Then
                ' The fallback label is looked up through the language strings under the key
                ' VATRate.
                retValue = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_VATRate_Visible As Boolean
        Get


            ' Explicit Hide or Show wins, and any enum value other than the three listed hides the
            ' field.
            Select Case UserCodeCheckVisibility("ProgressedFrom_VATRate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The field is hidden only in a read-only view with a value of 0, for example
                    ' when no linked record is set. Other view modes always show it.
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_VATRate() = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Core.VSEditor("tblTuitionApplicant", "Fee")>
    Public ReadOnly Property ProgressedFrom_Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            ' The 0D literal makes the fallback a Decimal, matching the property type.
            Return If(ProgressedFrom_TuitionApplicantLK?.Fee, 0D)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Formatted As String
        Get
            Dim retValue As String = ""
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_Fee", retValue)
            If bFound = False Then
                ' The "c" specifier formats the value as currency in the current culture,
                ' including its symbol and decimal places.
                retValue = String.Format("{0:c}", ProgressedFrom_Fee)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Fee", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Fee_Visible As Boolean
        Get


            ' The rules are the same as for the VAT rate, and a zero fee in a read-only view hides
            ' the field.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Fee")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_Fee() = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property



















End Class
