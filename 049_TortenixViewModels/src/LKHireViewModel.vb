' Presents one hire record to a UI, with every field read from the LKHireModel property. Each
' field has a value getter and companion getters: a label, a visibility flag, and for some fields
' a display string. Value getters return fixed placeholder values in designer mode or while no
' model is loaded, so bindings always get something to show. Label and formatted getters first
' call a user hook and fall back to built-in text only when the hook returns False. Visibility
' getters combine a user-code verdict with an emptiness test on the field. GetItem fills the model
' from the hire data proxy, and until it succeeds every value getter returns its placeholder.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
''' <summary>
''' Each field follows the same getter pattern, so a new field needs the value getter plus matching
''' _Label and _Visible getters, all using one key string. The same key must be passed to
''' UserGetLabelDsc, GetTextString, UserCodeCheckVisibility and, where present,
''' UserGetFormattedValue.
''' </summary>
Public Class LKHireViewModel
    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKHireViewModel

    ''' <summary>
    ''' Overrides the base identifier. It returns the same fixed placeholder GUID in designer mode
    ''' and when no model is loaded, so callers cannot tell those two cases apart by ID alone.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The designer check comes before the model check, so design-time previews show
            ' placeholders even if a model happens to be set.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKHireModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the user hook first. If the hook returns False, the localized text for
    ''' key "HireID" is used, with "Hire ID" as the fallback.
    ''' </summary>
    Public ReadOnly Property HireID_Label As String
        Get
            Dim dsc As String = ""
            ' When the hook returns True, whatever dsc holds after the call is returned unchanged,
            ' even if that is the initial value.
            If Not UserGetLabelDsc("HireID", dsc) Then
                dsc = GetTextString("HireID", "Hire ID")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Maps the user-code verdict for "HireID" to a Boolean. Hide gives False, Show and Automatic
    ''' give True, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("HireID")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Automatic always shows this field because it is a non-nullable GUID, so there is
                ' no missing value to test.
                Case CheckVisibilityEnum.Automatic
                    Return True
                ' Any verdict outside the three named members hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable date taken from the model. Placeholder cases return a fixed date, and the
    ''' model's value is passed through as is.
    ''' </summary>
    Public ReadOnly Property ApplicationDate As Date Implements ILKHireViewModel.ApplicationDate
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The string literal is converted to Date by Visual Basic's implicit conversion,
                ' which parses it under the current culture at run time.
                Return "01-Jan-2000"
            ElseIf LKHireModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                Return LKHireModel.ApplicationDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display form of ApplicationDate. Unless the hook supplies text, it is formatted with the
    ''' current UI culture as a two-digit day, abbreviated month name and two-digit year, so month
    ''' names follow the user's language.
    ''' </summary>
    Public ReadOnly Property ApplicationDate_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("ApplicationDate", fmt) Then
                ' Always produces text, because ApplicationDate is a non-nullable Date; an unset
                ' date formats its default value rather than yielding an empty string.
                fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDate)
            End If
            Return fmt
        End Get
    End Property
    Public ReadOnly Property ApplicationDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ApplicationDate", dsc) Then
                dsc = GetTextString("ApplicationDate", "Application Date")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Under Automatic, visibility depends on whether the date differs from the Date type's default
    ''' value.
    ''' </summary>
    Public ReadOnly Property ApplicationDate_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("ApplicationDate")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Comparing a Date to Nothing in Visual Basic compares it to the type's
                    ' default value. A model date left at its default therefore hides the field,
                    ' while any other date shows it.
                    If ApplicationDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region "Auto Proterty Value Functions"
    ''' <summary>
    ''' The single source for every value getter in this class. It is set by GetItem or by any
    ''' caller through the interface, and while it is Nothing each getter returns its placeholder.
    ''' </summary>
    Public Property LKHireModel As LKHireModel Implements ILKHireViewModel.LKHireModel
#End Region
#Region "Property Value Functions"
    ''' <summary>
    ''' Nullable date: the model's missing value comes through as Nothing. The placeholder paths
    ''' return a fixed date instead, so in designer mode or with no model, HasValue is True.
    ''' </summary>
    Public ReadOnly Property AcceptedDate As Date? Implements ILKHireViewModel.AcceptedDate
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The literal is converted to Date and then wrapped in the nullable return type.
                Return "01-Jan-2000"
            ElseIf LKHireModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                ' Both branches hand back the model's nullable value, so this getter gives the
                ' same result as returning LKHireModel.AcceptedDate directly.
                If LKHireModel.AcceptedDate.HasValue Then
                    Return LKHireModel.AcceptedDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Stays an empty string when the hook declines and the date is missing. Only a present date is
    ''' formatted with the day, month abbreviation and two-digit year pattern.
    ''' </summary>
    Public ReadOnly Property AcceptedDate_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("AcceptedDate", fmt) Then
                ' Checked before formatting so that a missing date yields an empty string rather
                ' than formatted text for an absent value.
                If AcceptedDate.HasValue Then
                    fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
                End If
            End If
            Return fmt
        End Get
    End Property
    Public ReadOnly Property AcceptedDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AcceptedDate", dsc) Then
                dsc = GetTextString("AcceptedDate", "Accepted Date")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Automatic visibility for this field follows HasValue, so an accepted date shows only once
    ''' the model holds one.
    ''' </summary>
    Public ReadOnly Property AcceptedDate_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("AcceptedDate")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' With no model loaded, AcceptedDate returns its placeholder, so HasValue is
                    ' True and Automatic shows the field.
                    If Not AcceptedDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable pass-through as AcceptedDate, including a non-null placeholder date when no
    ''' model is loaded.
    ''' </summary>
    Public ReadOnly Property CancelledDate As Date? Implements ILKHireViewModel.CancelledDate
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            ElseIf LKHireModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKHireModel.CancelledDate.HasValue Then
                    Return LKHireModel.CancelledDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CancelledDate_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("CancelledDate", fmt) Then
                ' Formats only a present CancelledDate; an absent one leaves the result as the
                ' initial empty string.
                If CancelledDate.HasValue Then
                    fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CancelledDate)
                End If
            End If
            Return fmt
        End Get
    End Property
    Public ReadOnly Property CancelledDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("CancelledDate", dsc) Then
                dsc = GetTextString("CancelledDate", "Cancelled Date")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show override the data, and Automatic shows the field only when CancelledDate has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property CancelledDate_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("CancelledDate")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Nothing from the model hides the field under Automatic, while the
                    ' placeholder path keeps it visible.
                    If Not CancelledDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable GUID read from the model, with the fixed placeholder GUID returned when the
    ''' model is absent or in designer mode.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKHireViewModel.ServiceType
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKHireModel.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType", dsc) Then
                dsc = GetTextString("ServiceType", "Service Type")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' As with the other non-nullable GUID fields, Automatic cannot hide this one; only a Hide
    ''' verdict or an unlisted enum value does.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("ServiceType")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Automatic returns True without inspecting ServiceType.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One-letter code string from the model. The placeholder is "C", so previews and empty views
    ''' show the code that HireType_Formatted maps first.
    ''' </summary>
    Public ReadOnly Property HireType As String Implements ILKHireViewModel.HireType
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "C"
            ElseIf LKHireModel Is Nothing Then
                Return "C"
            Else
                Return LKHireModel.HireType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter HireType code into display text unless the hook supplies its own. For
    ''' example "G" becomes "Group", and "X" becomes "Pupil via School".
    ''' </summary>
    Public ReadOnly Property HireType_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("HireType", fmt) Then
                If HireType Is Nothing Then
                    fmt = ""
                Else
                    ' Select Case on a String compares case-sensitively under the default Option
                    ' Compare Binary, so a lowercase "g" falls to Case Else.
                    Select Case HireType
                        Case "C"
                            fmt = "Centre  "
                        Case "G"
                            fmt = "Group"
                        Case "O"
                            fmt = "Organisation"
                        Case "P"
                            fmt = "Pupil"
                        Case "S"
                            fmt = "School"
                        Case "T"
                            fmt = "Teacher  "
                        Case "X"
                            fmt = "Pupil via School"
                        ' Unknown codes and empty strings produce an empty string rather than
                        ' echoing the raw code.
                        Case Else
                            fmt = ""
                    End Select
                End If
            End If
            Return fmt
        End Get
    End Property
    Public ReadOnly Property HireType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireType", dsc) Then
                dsc = GetTextString("HireType", "Hire Type")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Automatic hides the field when HireType is empty. Visibility depends on the raw code, not on
    ''' the formatted text, so an unknown code such as "Q" is still visible while its formatted text
    ''' is empty.
    ''' </summary>
    Public ReadOnly Property HireType_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("HireType")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' In Visual Basic, comparing a String with = treats Nothing as equal to an
                    ' empty string, so a null HireType also hides the field here.
                    If HireType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text notes from the model. The placeholder is a readable marker string, so design-time
    ''' layouts show where the value will appear.
    ''' </summary>
    Public ReadOnly Property HireNotes As String Implements ILKHireViewModel.HireNotes
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(HireNotes Value)"
            ElseIf LKHireModel Is Nothing Then
                Return "(HireNotes Value)"
            Else
                Return LKHireModel.HireNotes
            End If
        End Get
    End Property
    Public ReadOnly Property HireNotes_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireNotes", dsc) Then
                dsc = GetTextString("HireNotes", "Hire Notes")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Automatic shows the notes only when they hold text; a Nothing value counts as empty under
    ''' Visual Basic string comparison.
    ''' </summary>
    Public ReadOnly Property HireNotes_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("HireNotes")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If HireNotes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional GUID: Nothing from the model passes through. The placeholder paths return a present
    ''' GUID, so with no model HasValue is True.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKHireViewModel.AdditionalInformationForm
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKHireModel.AdditionalInformationForm.HasValue Then
                    Return LKHireModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", dsc) Then
                dsc = GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("AdditionalInformationForm")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Visible under Automatic only when a form GUID is present. Unlike the
                    ' non-nullable GUID fields, this one can actually be hidden by missing data.
                    If Not AdditionalInformationForm.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Raw XML text from the model, returned unchanged. Only the _Formatted companion runs it
    ''' through the XML formatter.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML As String Implements ILKHireViewModel.AdditionalInformationXML
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(AdditionalInformationXML Value)"
            ElseIf LKHireModel Is Nothing Then
                Return "(AdditionalInformationXML Value)"
            Else
                Return LKHireModel.AdditionalInformationXML
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display version of the XML. When the hook declines, the value is passed to
    ''' CoreFunctions.FormatXMLContent for layout.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("AdditionalInformationXML", fmt) Then
                ' The formatter is called even when the XML is empty or the placeholder marker
                ' string, so it must cope with input that is not XML.
                fmt = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            End If
            Return fmt
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationXML", dsc) Then
                dsc = GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility tests the raw XML string, not the formatted output, so the field shows whenever
    ''' any text is stored.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("AdditionalInformationXML")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If AdditionalInformationXML = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable GUID of the resource group. Its readable name is exposed separately through
    ''' ResourceGroupDsc.
    ''' </summary>
    Public ReadOnly Property ResourceGroup As Guid Implements ILKHireViewModel.ResourceGroup
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKHireModel.ResourceGroup
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ResourceGroup", dsc) Then
                dsc = GetTextString("ResourceGroup", "Resource Group")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Always visible under Automatic because the GUID cannot be missing.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("ResourceGroup")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer count from the model. The placeholder is 1, not 0, so views without a model still
    ''' pass the Automatic visibility test below.
    ''' </summary>
    Public ReadOnly Property Quantity As Integer Implements ILKHireViewModel.Quantity
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            ElseIf LKHireModel Is Nothing Then
                Return 1
            Else
                Return LKHireModel.Quantity
            End If
        End Get
    End Property
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Quantity", dsc) Then
                dsc = GetTextString("Quantity", "Quantity")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Quantity treats zero as empty. For example, a model quantity of 0 hides the
    ''' field under Automatic, while 1 or any negative value shows it.
    ''' </summary>
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("Quantity")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Only exactly zero hides the field. The placeholder value 1 keeps the field
                    ' visible in designer mode and while no model is loaded.
                    If Quantity = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional booker GUID passed through from the model; the placeholder paths return a present
    ''' GUID.
    ''' </summary>
    Public ReadOnly Property Booker As Guid? Implements ILKHireViewModel.Booker
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Both branches return the model's nullable value, so a model with no booker
                ' yields Nothing here.
                If LKHireModel.Booker.HasValue Then
                    Return LKHireModel.Booker
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Booker", dsc) Then
                dsc = GetTextString("Booker", "Booker")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("Booker")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' A missing booker hides the field under Automatic; any GUID value, including
                    ' the placeholder, shows it.
                    If Not Booker.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable hirer identifier. Unlike PupilID, it has no missing state to hide on.
    ''' </summary>
    Public ReadOnly Property HirerID As Guid Implements ILKHireViewModel.HirerID
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKHireModel.HirerID
            End If
        End Get
    End Property
    Public ReadOnly Property HirerID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HirerID", dsc) Then
                dsc = GetTextString("HirerID", "Hirer ID")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property HirerID_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("HirerID")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Automatic shows the hirer ID unconditionally.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional pupil GUID from the model. It is Nothing when the model has none, and a present
    ''' placeholder GUID when no model is loaded.
    ''' </summary>
    Public ReadOnly Property PupilID As Guid? Implements ILKHireViewModel.PupilID
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKHireModel.PupilID.HasValue Then
                    Return LKHireModel.PupilID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PupilID", dsc) Then
                dsc = GetTextString("PupilID", "Pupil ID")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("PupilID")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Shown under Automatic only when a pupil GUID is present.
                    If Not PupilID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the model. The placeholder is False, so designer mode and unloaded views
    ''' show the flag as off.
    ''' </summary>
    Public ReadOnly Property ApplyVAT As Boolean Implements ILKHireViewModel.ApplyVAT
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            ElseIf LKHireModel Is Nothing Then
                Return False
            Else
                Return LKHireModel.ApplyVAT
            End If
        End Get
    End Property
    Public ReadOnly Property ApplyVAT_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ApplyVAT", dsc) Then
                dsc = GetTextString("ApplyVAT", "Apply VAT")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ApplyVAT_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("ApplyVAT")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' A Boolean always has a value, so Automatic shows the flag whether it is True
                    ' or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional rate GUID, handled like the other nullable GUID fields: Nothing passes through, and
    ''' the placeholder is a present value.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKHireViewModel.ActivityRate
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKHireModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKHireModel.ActivityRate.HasValue Then
                    Return LKHireModel.ActivityRate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ActivityRate", dsc) Then
                dsc = GetTextString("ActivityRate", "Activity Rate")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("ActivityRate")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Hidden under Automatic when no rate GUID is present.
                    If Not ActivityRate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One-letter status code from the model. The placeholder is "A", which Status_Formatted
    ''' renders as "Accepted".
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKHireViewModel.Status
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "A"
            ElseIf LKHireModel Is Nothing Then
                Return "A"
            Else
                Return LKHireModel.Status
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the status code to text unless the hook supplies it. For example "O" gives "Offered",
    ''' while a null status or an unlisted code gives an empty string.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("Status", fmt) Then
                If Status Is Nothing Then
                    fmt = ""
                Else
                    ' Matching is exact and case-sensitive under default option settings, so only
                    ' the four uppercase codes produce text.
                    Select Case Status
                        Case "A"
                            fmt = "Accepted"
                        Case "C"
                            fmt = "Cancelled"
                        Case "O"
                            fmt = "Offered"
                        Case "R"
                            fmt = "Requested"
                        Case Else
                            fmt = ""
                    End Select
                End If
            End If
            Return fmt
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Status", dsc) Then
                dsc = GetTextString("Status", "Status")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' As with HireType, visibility checks the raw code, so an unmapped but non-empty status stays
    ''' visible with empty formatted text.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("Status")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' A Nothing status compares equal to an empty string here and hides the field
                    ' under Automatic.
                    If Status = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tag text from the model, passed through without splitting or other processing.
    ''' </summary>
    Public ReadOnly Property Tags As String Implements ILKHireViewModel.Tags
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            ElseIf LKHireModel Is Nothing Then
                Return "(Tags Value)"
            Else
                Return LKHireModel.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property Tags_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Tags", dsc) Then
                dsc = GetTextString("Tags", "Tags")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("Tags")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Hidden under Automatic when the tag text is empty or Nothing.
                    If Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Name text from the model. The placeholder marker string appears when no model is loaded.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKHireViewModel.FirstName
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            ElseIf LKHireModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKHireModel.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("FirstName", dsc) Then
                dsc = GetTextString("FirstName", "First Name")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("FirstName")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Shown under Automatic only when a first name is present.
                    If FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Paired with FirstName and handled the same way, with its own key so each can be labelled and
    ''' hidden separately.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKHireViewModel.LastName
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            ElseIf LKHireModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKHireModel.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LastName", dsc) Then
                dsc = GetTextString("LastName", "Last Name")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("LastName")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Hidden under Automatic when the last name is empty or Nothing.
                    If LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean from the model. The placeholder is False, so unloaded views show communication as
    ''' not blocked.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKHireViewModel.BlockAllCommunication
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            ElseIf LKHireModel Is Nothing Then
                Return False
            Else
                Return LKHireModel.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("BlockAllCommunication", dsc) Then
                dsc = GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("BlockAllCommunication")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Always shown under Automatic, because a Boolean has no empty state.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text description of the resource group, taken directly from the model rather than looked up
    ''' from the ResourceGroup GUID here.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc As String Implements ILKHireViewModel.ResourceGroupDsc
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(ResourceGroupDsc Value)"
            ElseIf LKHireModel Is Nothing Then
                Return "(ResourceGroupDsc Value)"
            Else
                Return LKHireModel.ResourceGroupDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses its own key, "ResourceGroupDsc", but the same default text as ResourceGroup_Label, so
    ''' both fields show "Resource Group" unless the hook or localized text tells them apart.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ResourceGroupDsc", dsc) Then
                dsc = GetTextString("ResourceGroupDsc", "Resource Group")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Dim chk = UserCodeCheckVisibility("ResourceGroupDsc")
            Select Case chk
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Visibility depends on the description text, not on the GUID, so a group with
                    ' an empty description hides this field while ResourceGroup stays visible.
                    If ResourceGroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Abstract Property / Method Functions"
    ''' <summary>
    ''' Get abbrviated description text for this item.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Tries the base class's abbreviation source first; an empty result triggers the
            ' fallback below.
            Dim dsc = GetAbbrv()
            If dsc = "" Then
                ' The fallback derives the abbreviation from DisplayName, so a change to
                ' GetDisplayName also changes abbreviations whenever GetAbbrv returns empty.
                dsc = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Get formatted description text for display.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Delegates entirely to the base class's GetDisplayName, with no fallback of its own.
            Dim dsc = GetDisplayName()
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Loads the hire record with the given ID into LKHireModel. The parameter shadows the class's
    ''' ID property, so the lookup uses the argument, not the current model's ID.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' A new proxy is created on every call, and nothing is kept between loads.
        Dim hireProxy As New DataProxy.HireProxy
        ' The second argument is passed as False on every call made here.
        Dim reply = Await hireProxy.HireLookupItemAsync(ID, False)
        ' On failure the proxy's reply is converted and returned, and LKHireModel keeps its
        ' previous value, which may still be Nothing, so the getters keep showing old data or
        ' placeholders.
        If Not reply.Success Then
            Return reply.ToServerReplyContext
        End If
        ' The model is assigned before returning, so by the time the awaited task completes, every
        ' value getter reads the newly loaded record.
        LKHireModel = reply.Model
        ' Success is reported with a freshly constructed reply context rather than the proxy's
        ' reply, so any extra detail the proxy returned on success is not passed on.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
#End Region
End Class
