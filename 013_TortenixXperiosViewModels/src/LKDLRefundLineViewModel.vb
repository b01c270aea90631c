' Exposes one refund line's data model to bound views, with every field backed by read-only
' properties that read the model held by the base view model. Most fields come as a set: the raw
' value, an optional `_Formatted` text, a `_Label` text and a `_Visible` flag, each first asking
' the base class for a user override. The value getters return built-in placeholders in design
' mode or before any model is set, so views still render. `EnsureItemLoadedAsync` is the path that
' fills the model from the data proxy, and the value properties depend on it or on the setter
' having run first.
Imports System
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' ViewModel class for the DL_RefundLine Logic Kernal
''' </summary>
Public Class LKDLRefundLineViewModel
    Inherits LKBaseViewModel
    Implements ILKDLRefundLineViewModel

#Region " View Model Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " Associated Model "

    ''' <summary>
    ''' Type cast of general Model used by the base view modal to this type of module.
    ''' </summary>
    Public Property LKDLRefundLineModel As LKDLRefundLineModel Implements ILKDLRefundLineViewModel.LKDLRefundLineModel
        Get
            ' `DirectCast` throws if the base model holds a model of another type, so only
            ' `LKDLRefundLineModel` instances should be assigned to `LKBaseModel`.
            Return DirectCast(LKBaseModel, LKDLRefundLineModel)
        End Get
        Set(value As LKDLRefundLineModel)
            LKBaseModel = value
            ' Only this property's change is raised, so bindings to `ID`, `TransValue` and the
            ' other derived properties are not told to re-read by this setter.
            RaisePropertyChanged("LKDLRefundLineModel")
        End Set
    End Property
#End Region

#Region " Model Implementation "


    ''' <summary>
    ''' Returns the model's ID only outside design mode and when a model is loaded; otherwise it
    ''' returns the value parsed above.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            Dim idVal As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not Bootstrapper.IsDesignMode AndAlso LKDLRefundLineModel IsNot Nothing Then
                idVal = LKDLRefundLineModel.ID
            End If

            Return idVal
        End Get
    End Property


    Public ReadOnly Property TransLineID_Label As String
        Get
            Dim lblDsc As String = ""

            ' `UserGetLabelDsc` fills `lblDsc` by reference and returns True when an override
            ' label exists, and that override wins over the language lookup.
            If UserGetLabelDsc("TransLineID", lblDsc) Then
                Return lblDsc
            End If

            ' The language lookup receives the field key and an English default text. Every other
            ' `_Label` property follows this same two-step pattern with its own key.
            Return XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
        End Get
    End Property

    Public ReadOnly Property TransLineID_Visible As Boolean
        Get
            ' Hide gives False, while both Show and Notspecified give True. Any other enum value
            ' gives False. The `_Visible` properties below repeat this mapping unless a field adds
            ' its own Notspecified test.
            Select Case UserCodeCheckVisibility("TransLineID")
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

    Public ReadOnly Property TransID As Guid Implements ILKDLRefundLineViewModel.TransID
        Get
            Dim transidVal As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not Bootstrapper.IsDesignMode AndAlso LKDLRefundLineModel IsNot Nothing Then
                transidVal = LKDLRefundLineModel.TransID
            End If

            Return transidVal
        End Get
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim lblDsc As String = ""

            If UserGetLabelDsc("TransID", lblDsc) Then
                Return lblDsc
            End If

            Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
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

    Public ReadOnly Property RefundType As Byte Implements ILKDLRefundLineViewModel.RefundType
        Get
            ' A zero default means design mode and a missing model both format as "None" below.
            Dim reftype As Byte = 0

            If Not Bootstrapper.IsDesignMode AndAlso LKDLRefundLineModel IsNot Nothing Then
                reftype = LKDLRefundLineModel.RefundType
            End If

            Return reftype
        End Get
    End Property

    Public ReadOnly Property RefundType_Formatted As String
        Get
            Dim frmtVal As String = ""

            ' A user-supplied formatted value takes priority over the built-in code-to-text
            ' mapping.
            If UserGetFormattedValue("RefundType", frmtVal) Then
                Return frmtVal
            End If

            ' The byte code is mapped to fixed English text, for example 2 gives "Other". These
            ' strings do not pass through the language lookup, unlike the labels.
            Select Case RefundType

                Case 0
                    Return "None"

                Case 1
                    Return "Card"

                Case 2
                    Return "Other"

                Case 3
                    Return "Failed"

                ' Codes above 3, for example 7, produce an empty display string rather than an
                ' error.
                Case Else
                    Return ""

            End Select
        End Get
    End Property

    Public ReadOnly Property RefundType_Label As String
        Get
            Dim lblDsc As String = ""

            If UserGetLabelDsc("RefundType", lblDsc) Then
                Return lblDsc
            End If

            Return XperiosLanguage.GetLanguageString("RefundType", "Refund Type")
        End Get
    End Property

    Public ReadOnly Property RefundType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundType")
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

    ''' <summary>
    ''' The key "RefundType_None" and its three siblings let each refund-type option be shown or
    ''' hidden on its own, independently of `RefundType_Visible`.
    ''' </summary>
    Public ReadOnly Property RefundType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundType_None")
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

    Public ReadOnly Property RefundType_Card_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundType_Card")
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

    Public ReadOnly Property RefundType_Other_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundType_Other")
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

    Public ReadOnly Property RefundType_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundType_Failed")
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

    ''' <summary>
    ''' Nullable because a loaded line may have no card transaction attached.
    ''' </summary>
    Public ReadOnly Property CardTransaction As Guid? Implements ILKDLRefundLineViewModel.CardTransaction
        Get
            Dim cardtran As Guid? = Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' With a model loaded, the result is either the model's value or Nothing. In design
            ' mode or with no model, the parsed value from the line above is kept, so it is
            ' non-null there.
            If Not Bootstrapper.IsDesignMode AndAlso LKDLRefundLineModel IsNot Nothing Then
                If LKDLRefundLineModel IsNot Nothing AndAlso LKDLRefundLineModel.CardTransaction IsNot Nothing Then
                    cardtran = LKDLRefundLineModel.CardTransaction
                Else
                    cardtran = Nothing
                End If
            End If

            Return cardtran
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim lblDsc As String = ""

            If UserGetLabelDsc("CardTransaction", lblDsc) Then
                Return lblDsc
            End If

            Return XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this field is shown only when `CardTransaction` is not Nothing. Per the
    ''' getter above, that means it is hidden only for a loaded line without a card transaction.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CardTransaction Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ManualRef As String Implements ILKDLRefundLineViewModel.ManualRef
        Get
            ' The design-time placeholder text makes the field visible under Notspecified when no
            ' model is loaded.
            Dim manref As String = "(ManualRef Value)"

            If Not Bootstrapper.IsDesignMode AndAlso LKDLRefundLineModel IsNot Nothing Then
                manref = LKDLRefundLineModel.ManualRef
            End If

            Return manref
        End Get
    End Property

    Public ReadOnly Property ManualRef_Label As String
        Get
            Dim lblDsc As String = ""

            If UserGetLabelDsc("ManualRef", lblDsc) Then
                Return lblDsc
            End If

            Return XperiosLanguage.GetLanguageString("ManualRef", "Manual Ref")
        End Get
    End Property

    Public ReadOnly Property ManualRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ManualRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no visibility rule is specified, a blank manual reference hides the
                    ' field instead of showing an empty row.
                    If ManualRef = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements ILKDLRefundLineViewModel.TransValue
        Get
            ' The design-time default is 1, not 0, so `TransValue_Visible` shows the field under
            ' Notspecified in design mode or before a model is set.
            Dim transval As Decimal = 1D

            If Not Bootstrapper.IsDesignMode AndAlso LKDLRefundLineModel IsNot Nothing Then
                transval = LKDLRefundLineModel.TransValue
            End If

            Return transval
        End Get
    End Property

    ''' <summary>
    ''' A user-formatted value overrides the default currency formatting.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim frmtVal As String = ""

            If UserGetFormattedValue("TransValue", frmtVal) Then
                Return frmtVal
            End If

            ' The `{0:c}` format uses the current culture's currency settings, for example 12.5
            ' gives "$12.50" under en-US.
            Return String.Format("{0:c}", TransValue)
        End Get
    End Property


    Public ReadOnly Property TransValue_Label As String
        Get
            Dim lblDsc As String = ""

            If UserGetLabelDsc("TransValue", lblDsc) Then
                Return lblDsc
            End If

            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no visibility rule is specified, a zero amount hides the field, while
                    ' any non-zero value, negative included, shows it.
                    If TransValue = 0 Then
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

#Region " Class Implementation "

    ''' <summary>
    ''' Delegates to the base class's `GetDisplayName`.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Ensure that the LKDLRefundLine Logic Kernal has a valid item loaded. Otherwise, attempt to load it.
    ''' </summary>
    ''' <param name="ID">The LKDLRefundLine ID to validate and attempt to load.</param>
    ''' <returns>A successful reply if the item is loaded (or successfully loaded); otherwise the failed lookup reply</returns>
    ''' <remarks></remarks>

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Any model already present short-circuits the lookup. The passed `ID` is not compared
        ' with the loaded model's ID.
        If LKDLRefundLineModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        ' A new proxy is created per call, and the lookup is awaited before the model is touched.
        Dim proxy = New DLRefundLineProxy()
        Dim lkReply = Await proxy.DLRefundLineLookupItemAsync(ID)

        ' A failed lookup leaves the current model unchanged (still Nothing) and passes the
        ' proxy's failure back as a `ServerReplyContext`.
        If Not lkReply.Success Then
            Return lkReply.ToServerReplyContext
        End If

        ' Assigning through the property setter stores the model in the base class and raises the
        ' change notification, after which the value getters return real data.
        LKDLRefundLineModel = lkReply.Model
        Return New ServerReplyContext
    End Function

#End Region



End Class
