' Wraps an SLA model record for binding: each field gets a value property read from the model, a
' _Label property, a _Visible property and, for dates and status, a _Formatted property. Value
' properties read the model on every get, and return fixed values in design mode or while no model
' is set. Labels, formatted text and visibility first ask the base class's user hooks
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in
' behaviour. EnsureItemLoadedAsync fills the model through SLAProxy when none has been assigned,
' so it must complete before the values reflect a real record.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The model is kept in the base class's LKBaseModel slot, so this class and LKBaseViewModel share
''' one model reference.
''' </summary>
Public Class LKSLAViewModel
    Inherits LKBaseViewModel
    Implements ILKSLAViewModel

    ''' <summary>
    ''' Does nothing; the model arrives later through LKSLAModel or EnsureItemLoadedAsync.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "Model Interface"
    ''' <summary>
    ''' Returns and Sets the model, note that the model shall be set before the ViewModel
    ''' is intitalized. This is usually not done by the programmer, but by the parent ViewModel
    ''' </summary>
    Public Property LKSLAModel As LKSLAModel Implements ILKSLAViewModel.LKSLAModel
        Get
            ' Reads the shared base slot and converts it implicitly to LKSLAModel; whatever was
            ' stored there through the base must be an LKSLAModel or Nothing.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKSLAModel)
            MyBase.LKBaseModel = value
            ' Only this one change notification is raised. The field properties compute from the
            ' model on each read, so bindings on them see a new model only when they query again.
            RaisePropertyChanged("LKSLAModel")
        End Set
    End Property
#End Region

#Region "Field Interface"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode or no-model check comes first, so LKSLAModel is never dereferenced
            ' while it is Nothing; the same guard opens every value property below.
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKSLAModel.ID
        End Get
    End Property

    Public ReadOnly Property SLA_Label As String
        Get
            Dim userLabel As String = ""
            ' UserGetLabelDsc returns True when it supplies a label for the key "SLA". Otherwise
            ' the text comes from XperiosLanguage, looked up by the same key with the literal as
            ' the second argument. Every _Label property follows this pattern with its own key.
            If (Not UserGetLabelDsc("SLA", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property SLA_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True here, and any other
            ' enum value gives False. Fields whose Notspecified branch tests their value (dates,
            ' SignedBy, PONumber, Status, ContactName) hide themselves when empty unless the user
            ' hook forces Show.
            Select Case UserCodeCheckVisibility("SLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID As Guid Implements ILKSLAViewModel.ContactID
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Read straight from the model with no null handling, because Guid is a value type.
            Return LKSLAModel.ContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("ContactID", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid Implements ILKSLAViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The same guard and direct read as ContactID; the key is a Guid, not a year number.
            Return LKSLAModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("AcademicYear", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AgreementDate As Date Implements ILKSLAViewModel.AgreementDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                ' The string literal is converted implicitly to Date by VB, so design mode and the
                ' no-model case yield the first of January 2000.
                Return "01-Jan-2000"
            End If
            Return LKSLAModel.AgreementDate
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Formatted As String
        Get
            Dim userValue As String = ""
            If (Not UserGetFormattedValue("AgreementDate", userValue)) Then
                ' With no user formatting, the date is formatted in the current UI culture as
                ' day-month abbreviation-two-digit year; for example, the design-mode value
                ' becomes "01-Jan-00" under an English culture.
                userValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementDate)
            End If

            Return userValue
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("AgreementDate", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing compared with a Date means the Date default (DateTime.MinValue), so
                    ' an unset agreement date hides the field unless the user hook says Show.
                    If AgreementDate = Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AgreementSigned As Date? Implements ILKSLAViewModel.AgreementSigned
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            ' Reached only when a model exists; a Nothing AgreementSigned on the model passes
            ' through as Nothing, and a value is returned as is.
            If LKSLAModel Is Nothing OrElse LKSLAModel.AgreementSigned Is Nothing Then
                Return Nothing
            End If

            Return LKSLAModel.AgreementSigned
        End Get
    End Property

    Public ReadOnly Property AgreementSigned_Formatted As String
        Get
            Dim userValue As String = ""
            If (Not UserGetFormattedValue("AgreementSigned", userValue)) Then
                ' Without this check, formatting Nothing would yield an empty string anyway; with
                ' it, userValue simply stays "" when no signature date exists.
                If (AgreementSigned IsNot Nothing) Then
                    userValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementSigned)
                End If
            End If

            Return userValue
        End Get
    End Property

    Public ReadOnly Property AgreementSigned_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("AgreementSigned", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("AgreementSigned", "Agreement Signed")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property AgreementSigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgreementSigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default while no signature date exists, so the control appears
                    ' only once the agreement is signed.
                    If AgreementSigned Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SignedBy As Guid? Implements ILKSLAViewModel.SignedBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                ' Returns a fixed Guid parsed from the literal, not Nothing, so in design mode or
                ' with no model SignedBy_Visible takes its True branch.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With a model present, a missing signer comes back as Nothing, which hides SignedBy
            ' when visibility is Notspecified.
            If LKSLAModel Is Nothing OrElse LKSLAModel.SignedBy Is Nothing Then
                Return Nothing
            End If

            Return LKSLAModel.SignedBy
        End Get
    End Property

    Public ReadOnly Property SignedBy_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("SignedBy", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("SignedBy", "Signed By")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property SignedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SignedBy Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PONumber As String Implements ILKSLAViewModel.PONumber
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                ' The design-mode text is non-empty, so PONumber_Visible shows the field in the
                ' designer.
                Return "(PONumber Value)"
            End If
            Return LKSLAModel.PONumber
        End Get
    End Property

    Public ReadOnly Property PONumber_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("PONumber", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("PONumber", "PONumber")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property PONumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PONumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing and "" as equal, so a PO number that is
                    ' null or empty both hide the field.
                    If Me.PONumber = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKSLAViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                ' Status is a single-letter code read from the model; design mode and the no-model
                ' case report "P".
                Return "P"
            End If
            Return LKSLAModel.Status
        End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim userValue As String = ""
            If (Not UserGetFormattedValue("Status", userValue)) Then
                ' Under Option Compare Binary, "P" maps to "Pending" and "R" to "Released",
                ' case-sensitively. Any other code, such as "p" or "X", gives "" even though
                ' Status_Visible would still show the field for it.
                If (Status Is Nothing) Then
                    userValue = ""
                Else
                    Select Case Status
                        Case "P"
                            userValue = "Pending"
                        Case "R"
                            userValue = "Released"
                        Case Else
                            userValue = ""
                    End Select
                End If
            End If

            Return userValue
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("Status", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like PONumber, a Nothing or empty status code hides the field by default.
                    If Status = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            ' Visibility for the Pending choice has its own key, "Status_Pending", separate from
            ' "Status", so the user hook can hide one option without hiding the field. Only an
            ' explicit Hide or an unknown enum value gives False.
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Released_Visible As Boolean
        Get
            ' The same scheme for the Released choice under the key "Status_Released".
            Select Case UserCodeCheckVisibility("Status_Released")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastEmailNotification As Date? Implements ILKSLAViewModel.LastEmailNotification
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                ' As with AgreementSigned, design mode yields a set date, while a real model
                ' without a notification date yields Nothing.
                Return "01-Jan-2000"
            End If
            If LKSLAModel Is Nothing OrElse LKSLAModel.LastEmailNotification Is Nothing Then
                Return Nothing
            End If

            Return LKSLAModel.LastEmailNotification
        End Get
    End Property

    Public ReadOnly Property LastEmailNotification_Formatted As String
        Get
            Dim userValue As String = ""
            If (Not UserGetFormattedValue("LastEmailNotification", userValue)) Then
                ' An empty string is returned when no notification has been sent and no user hook
                ' supplied text.
                If (LastEmailNotification IsNot Nothing) Then
                    userValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastEmailNotification)
                End If
            End If

            Return userValue
        End Get
    End Property

    Public ReadOnly Property LastEmailNotification_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("LastEmailNotification", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("LastEmailNotification", "Last Email Notification")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property LastEmailNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastEmailNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default until a notification date exists.
                    If LastEmailNotification Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Overrides the base Archive so the base class reads the model's flag; it is False
            ' when there is no model.
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                Return False
            End If
            Return LKSLAModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("Archive", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Archive is a plain Boolean with no empty state, so Notspecified always shows it.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName As String Implements ILKSLAViewModel.ContactName
        Get
            If Bootstrapper.IsDesignMode OrElse LKSLAModel Is Nothing Then
                ' The design-mode text is non-empty, so ContactName_Visible shows the field in the
                ' designer.
                Return "(ContactName Value)"
            End If
            Return LKSLAModel.ContactName
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim userLabel As String = ""
            If (Not UserGetLabelDsc("ContactName", userLabel)) Then
                userLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return userLabel
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or empty contact name hides the field by default, by the same VB
                    ' string equality as PONumber.
                    If Me.ContactName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DisplayName"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Delegates entirely to GetDisplayName on the base; nothing SLA-specific is added
            ' here.
            Return Me.GetDisplayName()
        End Get
    End Property

#End Region

#Region "Ensure Item Loaded"

    ''' <summary>
    ''' The ID parameter hides the ID property inside this method, so the lookup uses the caller's
    ''' value, not the current model's ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)

        ' Loads only when no model is present. An existing model is kept even if its ID differs
        ' from the one passed in, so no server call is made.
        If (Me.LKSLAModel Is Nothing) Then
            ' A new SLAProxy is created for each load; the call is awaited, so the model is
            ' assigned only after the lookup finishes.
            Dim loadResponse As ServerLKModelReplyContext(Of LKSLAModel) = Await (New SLAProxy()).SLALookupItemAsync(ID)
            ' On failure the reply is converted to a plain ServerReplyContext and returned, and
            ' LKSLAModel stays Nothing, so the properties keep their no-model values.
            If (Not loadResponse.Success) Then
                Return (loadResponse.ToServerReplyContext)
            End If
            ' Assigning through the property stores the model in the base slot and raises the
            ' LKSLAModel change notification.
            Me.LKSLAModel = loadResponse.Model
        End If

        ' Reached both after a successful load and when a model was already present; callers get
        ' the same default reply in either case.
        Return (New ServerReplyContext())
    End Function

#End Region

End Class
