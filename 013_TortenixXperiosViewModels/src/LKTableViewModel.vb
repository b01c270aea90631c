' Wraps one table lookup record, an LKTableModel held in the base class's LKBaseModel, for
' display. It exposes the record's ID, name, type code and large, shared and archive flags, and
' gives each field a label and a visibility property. Each value getter falls back to fixed values
' in design mode or when no model is attached, so bindings do not read through a missing model.
' Labels, formatted text and visibility first consult user-code hooks from the base class, and
' only then apply defaults from XperiosLanguage or from the field's own value. GetItemAsync
' fetches a record through TableProxy and swaps it in through the LKTableModel setter, which
' raises the change notification.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class LKTableViewModel
    Inherits LKBaseViewModel
    Implements ILKTableViewModel




    ''' <summary>
    ''' There is no field of its own: the model lives in the base's LKBaseModel and the getter casts
    ''' it back. Nothing comes back as Nothing, while a base model of another type makes CType throw
    ''' InvalidCastException.
    ''' </summary>
    Public Property LKTableModel As LKTableModel Implements ILKTableViewModel.LKTableModel
        Get
            Return CType(LKBaseModel, LKTableModel)
        End Get
        Set(value As LKTableModel)
            LKBaseModel = value
            ' Only the LKTableModel name is announced; the derived fields below read through this
            ' property on each get.
            RaisePropertyChanged("LKTableModel")
        End Set
    End Property

    '##################################################################
    '==================================================================
    '####################################
    'LKBaseModel Table Field Overrides  #
    '####################################
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or a missing model yields a fixed Guid instead of reading
            ' LKTableModel.ID.
            Return If(Bootstrapper.IsDesignMode OrElse LKTableModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKTableModel.ID)
        End Get
    End Property

    '-----------------------------------
    ' Custom Field Behavior LKTableID  |
    '-----------------------------------
    Public ReadOnly Property TableID_Label() As String
        Get
            Dim DscID As String = ""
            ' UserGetLabelDsc returns True when user code has put its own label into DscID.
            ' Otherwise the text comes from XperiosLanguage by field key, with the English text
            ' passed as the second argument; the other label properties follow the same rule.
            If Not UserGetLabelDsc("TableID", DscID) Then
                DscID = XperiosLanguage.GetLanguageString("TableID",  _
                                                          "Table ID")
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property TableID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ToDo
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-----------------------------------
    ' Custom Field Behavior TableName  |
    '-----------------------------------
    Public ReadOnly Property TableName() As String Implements ILKTableViewModel.TableName
        Get
            ' In design mode or with no model the name is a fixed literal text, which also feeds
            ' DisplayName.
            Return If(Bootstrapper.IsDesignMode OrElse LKTableModel Is Nothing, "(TableName Value)", LKTableModel.TableName)
        End Get
    End Property

    Public ReadOnly Property TableName_Label() As String
        Get
            Dim DscID As String = ""
            If Not UserGetLabelDsc("TableName", DscID) Then
                DscID = XperiosLanguage.GetLanguageString("TableName",  _
                                                          "Table Name")
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property TableName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ToDo
                    If TableName = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '------------------------------------
    ' Custom Field Behavior TableType  |
    '------------------------------------
    Public ReadOnly Property TableType() As String Implements ILKTableViewModel.TableType
        Get
            ' Design mode or no model gives "L", which TableType_Formatted turns into "List".
            Return If(Bootstrapper.IsDesignMode OrElse LKTableModel Is Nothing, "L", LKTableModel.TableType)
        End Get
    End Property

    Public ReadOnly Property TableType_Formatted() As String
        Get
            Dim DscID As String = ""
            ' A user-code formatter wins when it returns True. Otherwise the single-letter code
            ' maps to fixed text: "R" becomes "Record Card", and Nothing or an unlisted code such
            ' as "X" gives an empty string.
            If Not UserGetFormattedValue("TableType",  _
                                         DscID) Then
                If TableType Is Nothing Then
                    DscID = ""
                Else
                    Select Case TableType
                        Case "L"
                            DscID = "List"
                        Case "R"
                            DscID = "Record Card"
                        Case "S"
                            DscID = "Single Card"
                        Case Else
                            DscID = ""
                    End Select
                End If
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property TableType_Label() As String
        Get
            Dim DscID As String = ""
            If Not UserGetLabelDsc("TableType", DscID) Then
                DscID = XperiosLanguage.GetLanguageString("TableType",  _
                                                          "Table Type")
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property TableType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ToDo
                    If TableType = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LargeTable() As Boolean Implements ILKTableViewModel.LargeTable
        Get
            ' Boolean flags fall back to False in design mode or without a model.
            Return If(Bootstrapper.IsDesignMode OrElse LKTableModel Is Nothing, False, LKTableModel.LargeTable)
        End Get
    End Property

    Public ReadOnly Property LargeTable_Label() As String
        Get
            Dim DscID As String = ""
            If Not UserGetLabelDsc("LargeTable", DscID) Then
                DscID = XperiosLanguage.GetLanguageString("LargeTable",  _
                                                          "Large Table")
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property LargeTable_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LargeTable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ToDo
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SharedTable() As Boolean Implements ILKTableViewModel.SharedTable
        Get
            Return If(Bootstrapper.IsDesignMode OrElse LKTableModel Is Nothing, False, LKTableModel.SharedTable)
        End Get
    End Property

    Public ReadOnly Property SharedTable_Label() As String
        Get
            Dim DscID As String = ""
            If Not UserGetLabelDsc("SharedTable", DscID) Then
                DscID = XperiosLanguage.GetLanguageString("SharedTable",
                                                          "Shared Table")
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property SharedTable_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SharedTable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ToDo
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' This override is what the collection's archive filtering reads through x.Archive for
            ' each item.
            Return If(Bootstrapper.IsDesignMode OrElse LKTableModel Is Nothing, False, LKTableModel.Archive)
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim DscID As String = ""
            If Not UserGetLabelDsc("Archive", DscID) Then
                DscID = XperiosLanguage.GetLanguageString("Archive",
                                                          "Archive")
            End If
            Return DscID
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ToDo
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' GetAbbrv hands an empty string to GetAbbreviation for display names of three
            ' characters or fewer, such as "Tab". Whenever its result is empty, the whole
            ' DisplayName is abbreviated instead.
            Dim Abbrv = GetAbbrv()
            If Abbrv = "" Then
                Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' A name from the base's GetDisplayName takes precedence, and an empty one falls back
            ' to TableName. Both GetAbbrv and AbbrvDsc read this chain.
            Dim DisName = GetDisplayName()
            If DisName = "" Then
                DisName = TableName
            End If
            Return DisName
        End Get
    End Property

    Public Overrides Function GetAbbrv() As String
        ' The first three characters of DisplayName are skipped before abbreviating. One of three
        ' characters or fewer gives an empty string.
        Return CoreFunctions.GetAbbreviation(If(DisplayName.Length > 3, DisplayName.Substring(3), ""))
    End Function

    '==================================================================
    '##################################################################

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Create the DataProxy Object
        Dim tableDataProxy As New TableProxy

        ' The proxy reply carries Success and, on success, the loaded Model.
        Dim reply = Await tableDataProxy.TableLookupItemAsync(ID)

        ' On failure the current model is kept and the reply is converted for the caller.
        If Not reply.Success Then Return reply.ToServerReplyContext()
        ' Assigning through the property stores the model in LKBaseModel and raises the change
        ' notification.
        LKTableModel = reply.Model

        ' Success is reported as a new ServerReplyContext rather than as the proxy reply.
        Return New ServerReplyContext()
    End Function
End Class
