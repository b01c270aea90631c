' Exposes read-only, display-ready copies of fields from the hire reached through
' ProgressedFrom_HireLK, so a view can show the hire this one progressed from. Each field comes as
' a set: a value getter that reads through ProgressedFrom_HireLK with null propagation, a _Label
' getter that asks UserGetLabelDsc before XperiosLanguage, and a _Visible getter that asks
' UserCodeCheckVisibility and, when that has no setting, hides empty values in View mode. Dates
' and amounts also get a _Formatted getter that asks UserGetFormattedValue first. While
' Bootstrapper.IsDesignMode holds, value getters return fixed values and never read
' ProgressedFrom_HireLK. Nothing here stores state, so every read recomputes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.Finance
Imports System.Runtime.CompilerServices

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ' Declare property values, for properties that are not mapped to the tbl.. View - for example ProgressedFrom... properties
    <VSEditor("tblHire", "ResourceType")> Public ReadOnly Property ProgressedFrom_ResourceType As Guid?
        Get
            ' Design mode is tested before anything else so that rendering in a designer never
            ' dereferences ProgressedFrom_HireLK; the fixed Guid returned there has a value, so
            ' the matching _Visible getter shows the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. operator gives Nothing when ProgressedFrom_HireLK is Nothing, so a hire
                ' with no source record yields a Guid? without a value instead of throwing, and
                ' ProgressedFrom_ResourceType_Visible tests exactly that HasValue.
                Return Me.ProgressedFrom_HireLK?.ResourceType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text for the resource type, with a per-user or configured override taking priority
    ''' over the language table.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ResourceType_Label As String
        Get
            Dim DefaultText = ""
            ' The key is built with NameOf, so renaming the property renames the override key with
            ' it; when UserGetLabelDsc returns True, DefaultText is returned as it stands after
            ' that call and the language lookup is skipped.
            If UserGetLabelDsc(NameOf(ProgressedFrom_ResourceType), DefaultText) = False Then
                ' Only reached when no override was found; the key "ResourceType" is the column
                ' name, not the property name, so language entries are shared with the plain hire
                ' field.
                DefaultText = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return DefaultText
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in order: an explicit answer from UserCodeCheckVisibility wins,
    ''' otherwise the field shows unless ViewMode is View and there is no value to show.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ResourceType_Visible As Boolean
        Get
            ' The same NameOf key as the label is used, so one name drives both the label override
            ' and the visibility override for this field.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ResourceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                ' No explicit setting: in any ViewMode other than View the field always shows, so
                ' it is present whenever the mode is not plain viewing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty Guid? hides the field, e.g. a hire with no
                        ' ProgressedFrom_HireLK makes every Guid-based ProgressedFrom field here
                        ' hidden at once.
                        If Not ProgressedFrom_ResourceType.HasValue Then Return False
                    End If
                    Return True
                ' Any CheckVisibilityEnum value not matched above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Quantity as an Integer, not nullable, so a missing source hire has to be turned into a
    ''' number.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")> Public ReadOnly Property ProgressedFrom_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which is nonzero, so the quantity field is visible in the
                ' designer.
                Return 1
            Else
                ' If(..., 0) turns a missing source hire into 0, so a source Quantity of 0 and no
                ' source hire at all read the same.
                Return If(Me.ProgressedFrom_HireLK?.Quantity, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text for Quantity; the key and the fallback text are identical, so an untranslated
    ''' entry still reads as the column name.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Quantity_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Quantity), DefaultText) = False Then
                DefaultText = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return DefaultText
        End Get
    End Property
    ''' <summary>
    ''' Same three-way visibility rule as the other fields, with zero standing for empty because the
    ''' value is never Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Quantity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because missing and zero both read as 0, View mode hides the quantity in
                        ' either case; a source hire with Quantity 0 looks the same as having no
                        ' source hire.
                        If ProgressedFrom_Quantity = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker of the source hire, as a Guid? taken straight from ProgressedFrom_HireLK.
    ''' </summary>
    <VSEditor("tblHire", "Booker")> Public ReadOnly Property ProgressedFrom_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no source hire or the source hire has no booker; both
                ' cases hide the field in View mode.
                Return Me.ProgressedFrom_HireLK?.Booker
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Booker_Label As String
        Get
            Dim DefaultText = ""
            ' Override first, then the "Booker" language entry.
            If UserGetLabelDsc(NameOf(ProgressedFrom_Booker), DefaultText) = False Then
                DefaultText = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only View mode hides an unset booker; other modes show the empty field.
                        If Not ProgressedFrom_Booker.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Debtor of the source hire, read the same way as the booker.
    ''' </summary>
    <VSEditor("tblHire", "Debtor")> Public ReadOnly Property ProgressedFrom_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing propagates from either a missing source hire or an unset debtor.
                Return Me.ProgressedFrom_HireLK?.Debtor
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Debtor_Label As String
        Get
            Dim DefaultText = ""
            ' Override first, then the "Debtor" language entry.
            If UserGetLabelDsc(NameOf(ProgressedFrom_Debtor), DefaultText) = False Then
                DefaultText = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset debtor is hidden only in View mode.
                        If Not ProgressedFrom_Debtor.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Notification date of the source hire's leave request, nullable so an unset date stays
    ''' distinguishable from a real one.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestNotificationDate")> Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal becomes a DateTime through Visual Basic's implicit
                ' string-to-date conversion on return from a DateTime? getter, which follows the
                ' current culture's date parsing.
                Return "01-Jan-2000"
            Else
                Return Me.ProgressedFrom_HireLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the notification date; UserGetFormattedValue may supply the whole text,
    ''' otherwise it is formatted here.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim DefaultText = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_LeaveRequestNotificationDate), DefaultText) = False Then
                ' A date without a value leaves DefaultText empty, so the formatted text is blank
                ' rather than a formatted default date.
                If ProgressedFrom_LeaveRequestNotificationDate.HasValue Then
                    ' Formatting uses CurrentUICulture with dd-MMM-yy, so the design-mode date
                    ' 01-Jan-2000 shows as 01-Jan-00 under an English UI culture; month
                    ' abbreviations follow the UI culture.
                    DefaultText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveRequestNotificationDate), DefaultText) = False Then
                ' The language key is the column name but the fallback text is "Notification", so
                ' the label need not spell out the property name.
                DefaultText = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' Visibility keyed on the raw date property, not on the _Formatted text.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveRequestNotificationDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset notification date hides the field even if a
                        ' formatted override would have produced text.
                        If Not ProgressedFrom_LeaveRequestNotificationDate.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Date of the source hire's leave request, nullable like the notification date.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestDate")> Public ReadOnly Property ProgressedFrom_LeaveRequestDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Converted from the string literal the same way as the notification date in
                ' design mode.
                Return "01-Jan-2000"
            Else
                ' Nothing when there is no source hire or no leave request date on it.
                Return Me.ProgressedFrom_HireLK?.LeaveRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Formatted As String
        Get
            Dim DefaultText = ""
            ' An override from UserGetFormattedValue wins; otherwise the date is formatted only
            ' when it has a value.
            If UserGetFormattedValue(NameOf(ProgressedFrom_LeaveRequestDate), DefaultText) = False Then
                If ProgressedFrom_LeaveRequestDate.HasValue Then
                    ' Same dd-MMM-yy pattern and CurrentUICulture as the notification date, so
                    ' both dates render alike.
                    DefaultText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestDate)
                End If
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveRequestDate), DefaultText) = False Then
                ' Override first, then the "LeaveRequestDate" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset leave request date hides the field.
                        If Not ProgressedFrom_LeaveRequestDate.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1000 is carried on the VSEditor attribute only; this getter neither trims nor
    ''' checks the length of the text it returns.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)> Public ReadOnly Property ProgressedFrom_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a text that names the field, so it is recognisable in the
                ' designer and counts as non-empty for visibility.
                Return "(LeaveRequestInfo Value)"
            Else
                ' Nothing when there is no source hire; the text is otherwise passed through
                ' unchanged.
                Return Me.ProgressedFrom_HireLK?.LeaveRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveRequestInfo), DefaultText) = False Then
                ' Override first, then the "LeaveRequestInfo" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing with "" is True for both Nothing and an empty
                        ' string, so View mode hides this text when the source hire is missing or
                        ' the info is blank; whitespace-only text still counts as present.
                        If ProgressedFrom_LeaveRequestInfo = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Leave reason text from the source hire, with the same 1000 length on the attribute and the
    ''' same pass-through read.
    ''' </summary>
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)> Public ReadOnly Property ProgressedFrom_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' Nothing when there is no source hire.
                Return Me.ProgressedFrom_HireLK?.LeaveReasonInfo
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveReasonInfo), DefaultText) = False Then
                ' Override first, then the "LeaveReasonInfo" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same Nothing-or-empty test as the leave request info, so a missing
                        ' source hire and a blank reason both hide the field in View mode.
                        If ProgressedFrom_LeaveReasonInfo = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Activity rate of the source hire as a Guid?, read through ProgressedFrom_HireLK like the
    ''' other Guid fields.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")> Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no source hire or no activity rate on it.
                Return Me.ProgressedFrom_HireLK?.ActivityRate
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_ActivityRate), DefaultText) = False Then
                ' Override first, then the "ActivityRate" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset activity rate hides the field.
                        If Not ProgressedFrom_ActivityRate.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VAT code of the source hire as a Guid?.
    ''' </summary>
    <VSEditor("tblHire", "VATCode")> Public ReadOnly Property ProgressedFrom_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no source hire or no VAT code set.
                Return Me.ProgressedFrom_HireLK?.VATCode
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATCode_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_VATCode), DefaultText) = False Then
                ' Key and fallback text are both "VATCode", so without a translation the label
                ' shows without a space.
                DefaultText = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset VAT code hides the field, independently of whether
                        ' VATRate is shown.
                        If Not ProgressedFrom_VATCode.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VAT rate as a Single, not nullable, so absence is folded into zero.
    ''' </summary>
    <VSEditor("tblHire", "VATRate")> Public ReadOnly Property ProgressedFrom_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(..., 0) makes a missing source hire read as a rate of 0.
                Return If(Me.ProgressedFrom_HireLK?.VATRate, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the VAT rate; an override from UserGetFormattedValue wins.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
        Get
            Dim DefaultText = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_VATRate), DefaultText) = False Then
                ' "{0}" without a format provider uses the current culture, so a rate of 17.5
                ' shows as "17.5" or "17,5" depending on the decimal separator; no percent sign is
                ' added.
                DefaultText = String.Format("{0}", ProgressedFrom_VATRate)
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATRate_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_VATRate), DefaultText) = False Then
                DefaultText = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The rate is compared with 0 exactly; any nonzero rate shows, and a 0
                        ' rate is hidden in View mode just like a missing source hire.
                        If ProgressedFrom_VATRate = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fee of the source hire as a Decimal, with a missing source hire read as 0.
    ''' </summary>
    <VSEditor("tblHire", "Fee")> Public ReadOnly Property ProgressedFrom_Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(..., 0) gives 0 when ProgressedFrom_HireLK is Nothing.
                Return If(Me.ProgressedFrom_HireLK?.Fee, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Fee_Formatted As String
        Get
            Dim DefaultText = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_Fee), DefaultText) = False Then
                ' "{0:c}" formats as currency with the current culture, not the UI culture used
                ' for the dates, so 12.5 shows as £12.50 under en-GB; dates and amounts can follow
                ' different cultures.
                DefaultText = String.Format("{0:c}", ProgressedFrom_Fee)
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Fee_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Fee), DefaultText) = False Then
                DefaultText = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Fee))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A fee of 0, whether real or from a missing source hire, hides the fee in
                        ' View mode.
                        If ProgressedFrom_Fee = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Remission reference of the source hire as a Guid?.
    ''' </summary>
    <VSEditor("tblHire", "Remission")> Public ReadOnly Property ProgressedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no source hire or no remission set.
                Return Me.ProgressedFrom_HireLK?.Remission
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Remission_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Remission), DefaultText) = False Then
                ' Override first, then the "Remission" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset remission hides the field; RemissionAmt is judged
                        ' separately, so an amount can show without its remission.
                        If Not ProgressedFrom_Remission.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Remission amount as a Decimal, with a missing source hire read as 0.
    ''' </summary>
    <VSEditor("tblHire", "RemissionAmt")> Public ReadOnly Property ProgressedFrom_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(..., 0) gives 0 when ProgressedFrom_HireLK is Nothing.
                Return If(Me.ProgressedFrom_HireLK?.RemissionAmt, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted As String
        Get
            Dim DefaultText = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_RemissionAmt), DefaultText) = False Then
                ' Same current-culture currency formatting as the fee, so both amounts render in
                ' one style.
                DefaultText = String.Format("{0:c}", ProgressedFrom_RemissionAmt)
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_RemissionAmt), DefaultText) = False Then
                ' Fallback text shortens the key to "Remission Amt".
                DefaultText = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An amount of 0 hides the field in View mode, whatever the remission
                        ' reference holds.
                        If ProgressedFrom_RemissionAmt = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First bursary of the source hire as a Guid?.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1")> Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no source hire or no first bursary.
                Return Me.ProgressedFrom_HireLK?.Bursary1
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Bursary1), DefaultText) = False Then
                ' Override first, then the "Bursary1" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each bursary's visibility is decided on its own value, so in View mode
                        ' Bursary2 can show while Bursary1 is hidden.
                        If Not ProgressedFrom_Bursary1.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second bursary of the source hire as a Guid?, read the same way as the first.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2")> Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no source hire or no second bursary.
                Return Me.ProgressedFrom_HireLK?.Bursary2
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim DefaultText = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Bursary2), DefaultText) = False Then
                ' Override first, then the "Bursary2" language entry.
                DefaultText = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return DefaultText
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Is_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Object_Visibility_Not_Set
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset second bursary hides the field.
                        If Not ProgressedFrom_Bursary2.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
