Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>This is the DLReceiptViewModel VB class API for the following table:
''' <list type = "bullet" >
'''
''' <item>[tblDLReceipt]</item>
'''
'''
''' </list></summary>
Partial Public Class DLReceiptViewModel
    Inherits ContactLedgerViewModel


#Region "  dlReceipt  "


#Region " Column: PaySlipNo "

    ''' <summary>ColumnName: PaySlipNo </summary>
    Public ReadOnly Property PaySlipNo_Visible() As Boolean
        Get
            ' The user-code result decides first: IsVisible hides the field and ShowBool shows it.
            ' Only CheckOther goes on to the view-mode rule, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("PaySlipNo")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        ' Only record mode hides an empty value. Every other view mode shows the
                        ' field.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' In VB a string compared with "" is also equal when it is Nothing, so
                            ' in record mode a null or empty PaySlipNo hides the field.
                            If Me.PaySlipNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: PaySlipNo </summary>
    Public ReadOnly Property PaySlipNo_ToolTip As String
        Get
            Dim mycheck As String = Me.UserDefinedToolTip("PaySlipNo")
            ' Comparing with "" also matches Nothing, so a missing user tooltip yields an empty
            ' string, never Nothing.
            If mycheck = "" Then
                Return ""
            Else
                Return mycheck
            End If
        End Get
    End Property

#End Region

#Region "  Column: ReceiptType. <Summary> Receipt Type. </Summary>"

    ''' <summary>
    ''' ColumnName: ReceiptType. 
    ''' <para>
    ''' DBColumns properties:
    ''' <list type="bullet">
    '''   <item>
    '''     <term>Label: Receipt Type</term>
    '''   </item>
    '''   <item>
    '''     <term>VBType: Byte?</term>
    '''   </item>
    '''   <item>
    '''     <term>VSEditorAttributes:
    ''' <list type="bullet">
    '''   <item><term>[VSEditor("tblDLReceipt", "ReceiptType")]</term></item>
    ''' </list>
    '''     </term>
    '''   </item>
    ''' </list>
    ''' </para>
    ''' </summary>
    <VSEditor("tblDLReceipt", "ReceiptType")>
    Public Property ReceiptType() As System.Nullable(Of Byte)
        Get
            ' Design mode is checked first, so a designer surface gets a fixed value without a
            ' model. After that, the loaded item model takes priority over the lookup view model.
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ReceiptType
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                Return Me.LKDLReceiptViewModel.GetValue(Of System.Nullable(Of Byte))("ReceiptType")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Byte))
            ' A null value is ignored, so this setter can never set ReceiptType back to null.
            ' Every write is also dropped while ItemModel is Nothing.
            If value.HasValue = True AndAlso Me.ItemModel IsNot Nothing Then
                ' The old value is read before the change call, which is handed the model field to
                ' update. PropertyModified needs the value from before the edit.
                Dim oldvalue As System.Nullable(Of Byte) = Me.ItemModel.ReceiptType
                If Me.ChangePropertyValue(Me.ItemModel.ReceiptType, value.Value, "ReceiptType") Then
                    Me.RaisePropertyChanged("ReceiptType")
                    ' ReceiptType_Formatted is derived from ReceiptType, so bindings to it must be
                    ' told to refresh too.
                    Me.RaisePropertyChanged("ReceiptType_Formatted")
                End If
                ' These steps run even when ChangePropertyValue reports no change, so assigning
                ' the current value still marks the model, this view model and, when attached, the
                ' parent collection as modified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection as modified.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ReceiptType", oldvalue, True)
            End If
        End Set
    End Property


    ''' <summary>Label: Receipt Type</summary>
    Public ReadOnly Property ReceiptType_Label() As String
        Get
            Dim mislabel As String = ""
            ' A label from UserGetLabelDsc takes precedence. Otherwise the language table is asked
            ' for the "ReceiptType" key, with the English text as the fallback.
            If Me.UserGetLabelDsc("ReceiptType", mislabel) Then
                Return mislabel
            End If
            Return XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType </summary>
    Public ReadOnly Property ReceiptType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    ' Under CheckOther this field has no view-mode condition and is always shown.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Cash </summary>
    Public ReadOnly Property ReceiptType_Cash_Visible() As Boolean
        Get
            ' Each receipt-type option is checked under its own key, such as "ReceiptType_Cash",
            ' so user code can hide single choices while the others stay visible.
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Cash")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Cheque </summary>
    Public ReadOnly Property ReceiptType_Cheque_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Cheque")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_DirectDebit </summary>
    Public ReadOnly Property ReceiptType_DirectDebit_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_DirectDebit")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Card </summary>
    Public ReadOnly Property ReceiptType_Card_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Card")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Online </summary>
    Public ReadOnly Property ReceiptType_Online_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Online")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Other </summary>
    Public ReadOnly Property ReceiptType_Other_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Other")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Transfer </summary>
    Public ReadOnly Property ReceiptType_Transfer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Transfer")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_Returned </summary>
    Public ReadOnly Property ReceiptType_Returned_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_Returned")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType_None </summary>
    Public ReadOnly Property ReceiptType_None_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReceiptType_None")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>ColumnName: ReceiptType </summary>
    Public ReadOnly Property ReceiptType_ToolTip As String
        Get
            Dim mycheck As String = Me.UserDefinedToolTip("ReceiptType")
            If mycheck = "" Then
                Return ""
            Else
                Return mycheck
            End If
        End Get
    End Property


#End Region

#Region "  Format Function: ReceiptType_Formatted  "

    ''' <summary>
    ''' Formats the ReceiptType column for the Client.
    ''' <para>Label: Receipt Type</para>
    ''' <para>Data Type: tinyint</para>
    ''' </summary>
    Public ReadOnly Property ReceiptType_Formatted() As String
        Get
            Dim myHint As String = ""
            ' A formatted value supplied through UserGetFormattedValue is used as it stands. The
            ' built-in mapping below runs only when that call returns False.
            If Me.UserGetFormattedValue("ReceiptType", myHint) = False Then
                Dim Value_ As System.Nullable(Of Byte) = Me.ReceiptType
                ' A null ReceiptType matches no numeric Case, so it falls to Case Else and shows
                ' as empty text. Code 7 and any code above 9 also show as empty.
                Select Case Value_
                    Case 0
                        myHint = "Cash"
                    Case 1
                        myHint = "Cheque"
                    Case 2
                        myHint = "DirectDebit"
                    Case 3
                        myHint = "Card"
                    Case 4
                        myHint = "Online"
                    Case 5
                        myHint = "Other"
                    Case 6
                        myHint = "Transfer"
                    Case 8
                        myHint = "Returned"
                    Case 9
                        myHint = "None"
                    Case Else
                        myHint = ""
                End Select
            End If
            Return myHint
        End Get
    End Property

#End Region

#Region " Column: Status "

    ''' <summary>ColumnName: Status </summary>
    Public Overrides Property Status() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Status
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                Return Me.LKDLReceiptViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A null Status is ignored, so this setter never sets the column to null.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim oldvalue As String = Me.ItemModel.Status
                If Me.ChangePropertyValue(Me.ItemModel.Status, value, "Status") Then
                    Me.RaisePropertyChanged("Status")
                    ' Status_Formatted depends on Status, so it is raised as well.
                    Me.RaisePropertyChanged("Status_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Status", oldvalue, True)
            End If
        End Set
    End Property

    ''' <summary>Label: Status</summary>
    Public Overrides ReadOnly Property Status_Label() As String
        Get
            Dim mislabel As String = ""
            If Me.UserGetLabelDsc("Status", mislabel) Then
                Return mislabel
            End If
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    ''' <summary>ColumnName: Status </summary>
    Public Overrides ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' As with PaySlipNo, a null or empty Status hides the field in record
                            ' mode.
                            If Me.Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: Status_Authorised </summary>
    Public ReadOnly Property Status_Authorised_Visible() As Boolean
        Get
            ' Each status option is checked under its own key, so user code can hide single
            ' choices.
            Select Case Me.UserCodeCheckVisibility("Status_Authorised")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: Status_Failed </summary>
    Public ReadOnly Property Status_Failed_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Failed")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: Status_Pending </summary>
    Public ReadOnly Property Status_Pending_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Pending")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>Data Type: char</summary>
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim mycheck As String = Me.UserDefinedToolTip("Status")
            If mycheck = "" Then
                ' With no user tooltip, the language lookup supplies the status code legend and
                ' falls back to the built-in English text.
                Return XperiosLanguage.GetLanguageString("Status_ToolTip", "A-Active" & vbCrLf & "P-Pending" & vbCrLf & "R-Rejected")
            Else
                Return mycheck
            End If
        End Get
    End Property

#End Region

#Region "  Format Function: Status_Formatted  "

    ''' <summary>
    ''' Formats the Status column for the Client.
    ''' <para>Label: Status</para>
    ''' <para>Data Type: char</para>
    ''' </summary>
    Public Overrides ReadOnly Property Status_Formatted() As String
        Get
            Dim myHint As String = ""
            If Me.UserGetFormattedValue("Status", myHint) = False Then
                Dim Value_ As String
                Value_ = Me.Status
                ' A null Status is handled before the Select and shows as empty text. Any code
                ' other than "A", "F" or "P" also shows as empty.
                If Value_ Is Nothing Then
                    myHint = ""
                Else
                    Select Case Value_
                        Case "A"
                            myHint = "Authorised"
                        Case "F"
                            myHint = "Failed"
                        Case "P"
                            myHint = "Pending"
                        Case Else
                            myHint = ""
                    End Select
                End If
            End If
            Return myHint
        End Get
    End Property

#End Region

#Region " Column: TransDate "

    ''' <summary>ColumnName: TransDate </summary>
    Public Overrides Property TransDate() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransDate
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                Return Me.LKDLReceiptViewModel.GetValue(Of Date)("TransDate")
            Else
                ' With no model and no lookup this returns the default Date, which
                ' TransDate_Visible treats as absent.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            ' Date is a value type, so there is no null guard here. Every assignment is applied
            ' while a model is loaded.
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Date = Me.ItemModel.TransDate
                If Me.ChangePropertyValue(Me.ItemModel.TransDate, value, "TransDate") Then
                    Me.RaisePropertyChanged("TransDate")
                    Me.RaisePropertyChanged("TransDate_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TransDate", oldvalue, True)
            End If
        End Set
    End Property

    ''' <summary>Label: Trans Date</summary>
    Public Overrides ReadOnly Property TransDate_Label() As String
        Get
            Dim mislabel As String = ""
            If Me.UserGetLabelDsc("TransDate", mislabel) Then
                Return mislabel
            End If
            Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
        End Get
    End Property

    ''' <summary>ColumnName: TransDate </summary>
    Public Overrides ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransDate")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' Nothing for a Date is its default value, so in record mode the field
                            ' is hidden whenever TransDate holds that default. This includes the
                            ' case where neither a model nor a lookup is available.
                            If Me.TransDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: TransDate </summary>
    Public Overrides ReadOnly Property TransDate_ToolTip As String
        Get
            Dim mycheck As String = Me.UserDefinedToolTip("TransDate")
            If mycheck = "" Then
                Return ""
            Else
                Return mycheck
            End If
        End Get
    End Property

#End Region

#Region "  Format Function: TransDate_Formatted  "

    ''' <summary>
    ''' Formats the TransDate column for the Client.
    ''' <para>Label: Trans Date</para>
    ''' <para>Data Type: date</para>
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim myHint As String = ""
            If Me.UserGetFormattedValue("TransDate", myHint) = False Then
                ' The pattern gives a two-digit day, the month's abbreviated name in the current
                ' UI culture and a two-digit year. The culture is passed explicitly here, unlike
                ' the currency format in TransValue_Formatted.
                myHint = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return myHint
        End Get
    End Property

#End Region

#Region " Column: TransID "

    ''' <summary>ColumnName: TransID </summary>
    Public Overrides Property TransID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransID
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                ' The lookup reads the column named "ID", not "TransID".
                Return Me.LKDLReceiptViewModel.GetValue(Of System.Guid)("ID")
            Else
                ' Nothing for a Guid is Guid.Empty, so with no model and no lookup this returns an
                ' all-zero identifier rather than a null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As System.Guid = Me.ItemModel.TransID
                If Me.ChangePropertyValue(Me.ItemModel.TransID, value, "TransID") Then
                    ' TransID has no formatted companion, so only its own change is raised.
                    Me.RaisePropertyChanged("TransID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TransID", oldvalue, True)
            End If
        End Set
    End Property

    ''' <summary>Label: Trans ID</summary>
    Public Overrides ReadOnly Property TransID_Label() As String
        Get
            Dim mislabel As String = ""
            If Me.UserGetLabelDsc("TransID", mislabel) Then
                Return mislabel
            End If
            Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
        End Get
    End Property

    ''' <summary>ColumnName: TransID </summary>
    Public Overrides ReadOnly Property TransID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransID")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: TransID </summary>
    Public Overrides ReadOnly Property TransID_ToolTip As String
        Get
            Dim mycheck As String = Me.UserDefinedToolTip("TransID")
            If mycheck = "" Then
                Return ""
            Else
                Return mycheck
            End If
        End Get
    End Property

#End Region

#Region " Column: TransNo "

    ''' <summary>ColumnName: TransNo </summary>
    Public Overrides Property TransNo() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransNo
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                Return Me.LKDLReceiptViewModel.GetValue(Of Integer)("TransNo")
            Else
                ' With no model and no lookup this returns 0, which TransNo_Visible treats as
                ' absent.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.TransNo
                If Me.ChangePropertyValue(Me.ItemModel.TransNo, value, "TransNo") Then
                    Me.RaisePropertyChanged("TransNo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TransNo", oldvalue, True)
            End If
        End Set
    End Property

    ''' <summary>Label: Trans No</summary>
    Public Overrides ReadOnly Property TransNo_Label() As String
        Get
            Dim mislabel As String = ""
            If Me.UserGetLabelDsc("TransNo", mislabel) Then
                Return mislabel
            End If
            Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
        End Get
    End Property

    ''' <summary>ColumnName: TransNo </summary>
    Public Overrides ReadOnly Property TransNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransNo")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' Nothing for an Integer is 0, so in record mode a TransNo of 0 hides
                            ' the field, just as a missing one does.
                            If Me.TransNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: TransNo </summary>
    Public Overrides ReadOnly Property TransNo_ToolTip As String
        Get
            Dim mycheck As String = Me.UserDefinedToolTip("TransNo")
            If mycheck = "" Then
                Return ""
            Else
                Return mycheck
            End If
        End Get
    End Property

#End Region

#Region "  Format Function: TransValue_Formatted  "

    ''' <summary>
    ''' Formats the TransValue column for the Client.
    ''' <para>Label: Trans Value</para>
    ''' <para>Data Type: money</para>
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim myHint As String = ""
            If Me.UserGetFormattedValue("TransValue", myHint) = False Then
                ' With no explicit provider, "{0:c}" formats with the current culture. That
                ' culture may differ from the UI culture used by TransDate_Formatted.
                myHint = String.Format("{0:c}", Me.TransValue)
            End If
            Return myHint
        End Get
    End Property

#End Region


#End Region

End Class
