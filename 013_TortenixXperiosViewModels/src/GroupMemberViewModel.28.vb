' Exposes columns of two related records as read-only view-model properties: the invoice line
' reached through Term6InvoiceLineID_DLInvoiceLineLK and the group reached through
' GroupID_GroupLK. Most columns come as a trio: a value property, a _Label property and a _Visible
' property. The view binds to the trio, and the _Visible getter reads the value getter to decide
' whether the field is empty. Values are re-read through a null-conditional access on every get,
' so they follow whatever record the lookup property returns at that moment, and in designer mode
' fixed placeholders stand in for data. Labels try a per-property override before the language
' table; visibility asks a user-code hook first and otherwise hides empty values only in lookup
' dialogs.
Imports Tortenix.Xperios.Core


Partial Public Class GroupMemberViewModel

#Disable Warning BC42105 ' Function does not return a value on all code paths
#Disable Warning BC42105 ' Function does not return a value on all code paths

    ''' <summary>
    ''' The attribute carries the source table and column for this editor; Guid? columns such as
    ''' this one carry no MaxLength, while the text columns further down add one.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate() As Guid?
        Get
            ' In the designer there is no loaded record, so a fixed placeholder is returned
            ' instead; because the placeholder has a value, the matching _Visible check never
            ' hides this field at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. access yields Nothing when no invoice line is looked up, so the property
            ' comes back without a value instead of throwing; with a record present it returns
            ' that record's ActivityRate, re-read on each get with nothing cached here.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label() As String
        Get
            ' Starts as an empty string so result is defined before it is handed to the override
            ' lookup.
            Dim result As String = ""
            ' The override key is the full property name, so the invoice-line and group versions
            ' of the same column can be relabelled separately; when the call answers True, result
            ' is returned exactly as it stands after the call.
            If UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", result) = False Then
                ' The fallback uses the bare column name as the language key with English default
                ' text, so this label and GroupID_ActivityRate_Label share one translation; with
                ' no override and no translation, both show Activity Rate.
                result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            ' A user-code hook decides first: Hide and Show are final, and any other answer falls
            ' through to the built-in rule in Case Else.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Only lookup-mode dialogs hide empty fields; in every other ViewMode the
                    ' field shows even when it is blank.
                    If ViewMode = DialogMode.LookUp Then
                        ' Reading the value property repeats the record access; when the invoice
                        ' line is absent or its ActivityRate is unset, HasValue is False and the
                        ' field is hidden in lookup mode.
                        If Term6InvoiceLineID_ActivityRate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term6InvoiceLineID_PupilID() As Guid?
        Get
            ' Same designer placeholder as ActivityRate; if the type of this property changes, the
            ' placeholder and the HasValue test in the _Visible property must change with it.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when there is no invoice line, and also when the line has no pupil,
            ' if that column is itself nullable.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_PupilID_Label() As String
        Get
            Dim result As String = ""
            ' Override key Term6InvoiceLineID_PupilID; when it is not found, the language key
            ' PupilID is used with the default text Pupil ID.
            If UserGetLabelDsc("Term6InvoiceLineID_PupilID", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible() As Boolean
        Get
            ' The hook key matches the override key used by the label, so one name controls both
            ' the caption and the visibility of this field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' In a lookup dialog this hides the field both when no pupil is linked and
                        ' when the invoice line itself is missing, since both leave the Guid?
                        ' empty.
                        If Term6InvoiceLineID_PupilID.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=100 is the limit the editor attribute advertises for this text column; the getter
    ''' itself does not trim or check the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term6InvoiceLineID_Reference() As String
        Get
            ' The designer placeholder text is non-empty, so the empty-text test in the _Visible
            ' property passes at design time.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            ' Yields Nothing, not an empty string, when there is no invoice line.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Reference_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Reference", result) = False Then
                ' Here the language key and the default text are the same word, so with no
                ' override and no translation the caption is simply Reference.
                result = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' VB compares a Nothing string as equal to "", so this one test hides the
                        ' field in a lookup dialog both when Reference is blank and when the
                        ' invoice line is missing altogether.
                        If Term6InvoiceLineID_Reference = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 marks this as a long text column, a hundred times the limit on Reference.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term6InvoiceLineID_CalculationDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"
            ' Null-conditional read like the columns above: Nothing when no invoice line is looked
            ' up.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_CalculationDsc", result) = False Then
                ' The default text drops the Dsc suffix, so the fallback caption is Calculation,
                ' not CalculationDsc.
                result = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_CalculationDsc")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Same Nothing-or-empty rule as Reference, so a missing invoice line and a
                        ' blank calculation text both hide the field in lookup mode.
                        If Term6InvoiceLineID_CalculationDsc = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here on, the properties read the group record through GroupID_GroupLK instead of the
    ''' invoice line; the value, label and visibility pattern stays the same.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_GroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GroupDsc Value)"
            ' Nothing when no group is looked up, which the _Visible rule treats as empty in
            ' lookup mode.
            Return GroupID_GroupLK?.GroupDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_GroupDsc_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_GroupDsc", result) = False Then
                ' The default text is Group, the column name without its Dsc suffix.
                result = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_GroupDsc_Visible() As Boolean
        Get
            ' A Hide or Show answer from the hook overrides the lookup-mode empty check, so a
            ' blank group description can still be forced into view.
            Select Case UserCodeCheckVisibility("GroupID_GroupDsc")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hides a blank or missing group description, but only in lookup dialogs.
                        If GroupID_GroupDsc = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is declared as a plain Guid rather than Guid?, so its _Visible property has no
    ''' empty case to test.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType() As Guid
        Get
            ' Designer placeholder, returned before the group lookup is touched.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceType_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_ServiceType", result) = False Then
                ' Override key GroupID_ServiceType; the fallback key is ServiceType, with the
                ' default text Service Type.
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Both branches return True: a non-nullable Guid has no HasValue to check, so
                    ' lookup mode does not hide this field and only the hook can.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CentreID is also a non-nullable Guid, so it follows the ServiceType visibility pattern
    ''' rather than the Guid? one.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.CentreID
        End Get
    End Property

    Public ReadOnly Property GroupID_CentreID_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_CentreID", result) = False Then
                ' Override key GroupID_CentreID; the fallback key is CentreID, with the default
                ' text Centre ID.
                result = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_CentreID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_CentreID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Returns True like the Else path below; for this non-nullable column only a
                    ' Hide answer from the hook can hide it.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Genre is a Guid?, so unlike CentreID it can be empty, and lookup mode hides it when unset.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Null-conditional read, giving Nothing when no group is loaded.
            Return GroupID_GroupLK?.Genre
        End Get
    End Property

    Public ReadOnly Property GroupID_Genre_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_Genre", result) = False Then
                result = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_Genre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Genre")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in a lookup dialog when the group has no genre or no group is
                        ' loaded.
                        If GroupID_Genre.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UsePart is a Boolean flag; flags are treated as always present, so the _Visible property
    ''' below never hides it by value.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart() As Boolean
        Get
            ' Flag columns use False as the designer placeholder.
            If Bootstrapper.IsDesignMode Then Return False
            Return GroupID_GroupLK?.UsePart
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePart_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_UsePart", result) = False Then
                ' Default text Use Part, under the language key UsePart.
                result = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePart_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UsePart")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' False is a real value for a flag rather than an empty one, so lookup mode
                    ' keeps this field shown.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another Boolean flag with the same placeholder and visibility handling as UsePart.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Read from the group record on each get, like the other group columns.
            Return GroupID_GroupLK?.UseMemberNo
        End Get
    End Property

    Public ReadOnly Property GroupID_UseMemberNo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_UseMemberNo", result) = False Then
                result = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_UseMemberNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' As with UsePart, lookup mode does not hide this flag; only a Hide answer
                    ' from the hook does.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same column name as Term6InvoiceLineID_ActivityRate, but read from the group record rather
    ''' than the invoice line.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityRate")>
    Public ReadOnly Property GroupID_ActivityRate() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no group is loaded, independent of whether an invoice line exists.
            Return GroupID_GroupLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityRate_Label() As String
        Get
            Dim result As String = ""
            ' Its own override key, GroupID_ActivityRate, although the fallback language key
            ' ActivityRate is shared with the invoice-line version.
            If UserGetLabelDsc("GroupID_ActivityRate", result) = False Then
                result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityRate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in a lookup dialog when the group has no activity rate set.
                        If GroupID_ActivityRate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode is a Guid? read from the group.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property GroupID_VATCode_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_VATCode", result) = False Then
                ' The default text VATCode is used as given, without a space, unlike most captions
                ' in this file.
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_VATCode")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in a lookup dialog when no VAT code is set on the group or no
                        ' group is loaded.
                        If GroupID_VATCode.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GAEnabled is a Boolean flag handled like UsePart: False at design time and never hidden by
    ''' value.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return GroupID_GroupLK?.GAEnabled
        End Get
    End Property

    Public ReadOnly Property GroupID_GAEnabled_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_GAEnabled", result) = False Then
                ' The key and the default text are both GAEnabled, so the untranslated caption
                ' shows the raw column name.
                result = XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_GAEnabled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GAEnabled")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Flags stay visible in lookup mode; only the hook's Hide answer removes this
                    ' field.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TeacherID is a Guid? read from the group.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no group is loaded.
            Return GroupID_GroupLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property GroupID_TeacherID_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_TeacherID", result) = False Then
                ' Default text Teacher ID, under the language key TeacherID.
                result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_TeacherID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in a lookup dialog when the group has no teacher set.
                        If GroupID_TeacherID.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Department is a Guid? read from the group, with the usual Guid? placeholder and HasValue
    ''' rule.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.Department
        End Get
    End Property

    Public ReadOnly Property GroupID_Department_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_Department", result) = False Then
                ' Key and default text are both Department.
                result = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_Department_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Department")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in lookup mode when no department is set or no group is loaded.
                        If GroupID_Department.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a Guid? read from the group.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property GroupID_LedgerCode_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_LedgerCode", result) = False Then
                ' Default text Ledger Code, under the language key LedgerCode.
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_LedgerCode")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in a lookup dialog when the ledger code is unset.
                        If GroupID_LedgerCode.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ActivitySection is a Guid? read from the group.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_ActivitySection", result) = False Then
                ' Default text Activity Section, under the language key ActivitySection.
                result = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivitySection")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in lookup mode when the section is unset or no group is loaded.
                        If GroupID_ActivitySection.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ActivityLevel is a Guid? read from the group.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityLevel_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_ActivityLevel", result) = False Then
                ' Default text Activity Level, under the language key ActivityLevel.
                result = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityLevel")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' Hidden in a lookup dialog when the level is unset.
                        If GroupID_ActivityLevel.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AgeFrom is a Byte, so it is limited to the range 0 to 255 and, being non-nullable, is
    ''' treated as always present for visibility.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom() As Byte
        Get
            ' Byte columns use 1 as the designer placeholder instead of a Guid or a flag.
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupID_GroupLK?.AgeFrom
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_AgeFrom", result) = False Then
                ' Default text Age From, under the language key AgeFrom.
                result = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AgeFrom")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Byte age bounds have no empty state here, so lookup mode never hides them;
                    ' only the hook can.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AgeTo is the upper age bound, with the same Byte range and handling as AgeFrom; nothing in
    ''' this getter checks it against AgeFrom.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo() As Byte
        Get
            ' Same designer placeholder of 1 as AgeFrom, so both bounds show as equal at design
            ' time.
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupID_GroupLK?.AgeTo
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_AgeTo", result) = False Then
                result = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AgeTo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Returns True like the Else path, so AgeTo stays visible in lookup dialogs
                    ' unless the hook hides it.
                    If ViewMode = DialogMode.LookUp Then
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 is advertised for this longer text column, forty times the limit on
    ''' GroupDsc.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_FullDsc() As String
        Get
            ' Non-empty placeholder text, so the empty test in the _Visible property passes in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"
            Return GroupID_GroupLK?.FullDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_FullDsc_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupID_FullDsc", result) = False Then
                ' The default text drops the Dsc suffix, giving Full as the fallback caption.
                result = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_FullDsc")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = DialogMode.LookUp Then
                        ' The Nothing-equals-"" comparison hides the field when the text is blank
                        ' or the group is missing, but only in lookup dialogs.
                        If GroupID_FullDsc = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Audience is another text column advertised at up to 4000 characters, read from the group
    ''' like FullDsc.
    ''' </summary>
    <VSEditor("tblGroup", "Audience", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Audience() As String
        Get
            ' Designer placeholder text, returned before the group lookup is touched.
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"
            ' Nothing when no group is loaded; otherwise the group's Audience text, re-read on
            ' each get.
            Return GroupID_GroupLK?.Audience
        End Get
    End Property
#Enable Warning BC42105 ' Function does not return a value on all code paths
#Enable Warning BC42105 ' Function does not return a value on all code paths

End Class
