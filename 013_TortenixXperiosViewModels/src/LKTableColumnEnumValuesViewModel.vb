' Wraps one enum value lookup record of a table column for display, exposing its fields to
' bindings along with a label property and a visibility property for each field. The record lives
' in the inherited LKBaseModel, and each value getter reads from it. When in design mode or before
' a record is loaded, the getters return fixed values instead. Labels come from UserGetLabelDsc,
' falling back to XperiosLanguage, and visibility comes from a numeric code returned by
' UserCodeCheckVisibility. GetItemAsync fills the record from the data proxy by ID.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class LKTableColumnEnumValuesViewModel
    Inherits LKBaseViewModel
    Implements ILKTableColumnEnumValuesViewModel

    ''' <summary>
    ''' The record is kept in the inherited LKBaseModel, so this property has no field of its own;
    ''' the setter raises change notification under this property's name so bindings re-read it.
    ''' </summary>
    Public Property LKTableColumnEnumValuesModel As LKTableColumnEnumValuesModel Implements ILKTableColumnEnumValuesViewModel.LKTableColumnEnumValuesModel
        Set(value As LKTableColumnEnumValuesModel)
            LKBaseModel = value
            RaisePropertyChanged("LKTableColumnEnumValuesModel")
        End Set
        Get
            Return LKBaseModel
        End Get
    End Property


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing record both yield the same fixed Guid, so bindings get a
            ' value without touching a model.
            If Bootstrapper.IsDesignMode = True OrElse LKTableColumnEnumValuesModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return LKTableColumnEnumValuesModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property TableColumnEnumID_Label As String
        Get
            Dim Label As String = ""

            ' UserGetLabelDsc fills Label by reference; when it returns False, the text from
            ' XperiosLanguage for the key is returned instead, with the second argument passed
            ' along as default text.
            If UserGetLabelDsc("TableColumnEnumID", Label) = False Then
                Return XperiosLanguage.GetLanguageString("TableColumnEnumID", "Table Column Enum ID")
            End If

            Return Label
        End Get
    End Property

    Public ReadOnly Property TableColumnEnumID_Visible As Boolean
        Get

            ' Code 0 hides the field and codes 1 and 2 show it; for the ID columns, code 2 carries
            ' no extra condition, and any other code falls through to False.
            Select Case UserCodeCheckVisibility("TableColumnEnumID")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ColumnID As Guid Implements ILKTableColumnEnumValuesViewModel.ColumnID
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKTableColumnEnumValuesModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return LKTableColumnEnumValuesModel.ColumnID
            End If
        End Get
    End Property

    Public ReadOnly Property ColumnID_Label As String
        Get
            Dim Label As String = ""

            If UserGetLabelDsc("ColumnID", Label) = False Then
                Return XperiosLanguage.GetLanguageString("ColumnID", "Column ID")
            End If

            Return Label
        End Get
    End Property

    Public ReadOnly Property ColumnID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ColumnID")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property EnumValue As String Implements ILKTableColumnEnumValuesViewModel.EnumValue
        Get
            ' In design mode or with no record this returns fixed marker text, which is non-empty,
            ' so a code-2 visibility check still shows the field.
            If Bootstrapper.IsDesignMode = True OrElse LKTableColumnEnumValuesModel Is Nothing Then
                Return "(EnumValue Value)"

            Else
                Return LKTableColumnEnumValuesModel.EnumValue
            End If
        End Get
    End Property

    Public ReadOnly Property EnumValue_Label As String
        Get
            Dim Label As String = ""

            If UserGetLabelDsc("EnumValue", Label) = False Then
                Return XperiosLanguage.GetLanguageString("EnumValue", "Enum Value")
            End If

            Return Label
        End Get
    End Property

    Public ReadOnly Property EnumValue_Visible As Boolean
        Get

            ' Code 2 shows the field only when it has a value: an empty EnumValue hides it, and so
            ' does Nothing, since VB compares Nothing equal to "". For example, code 2 with ""
            ' gives False and with "A" gives True.
            Select Case UserCodeCheckVisibility("EnumValue")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If EnumValue = "" Then Return False Else Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property EnumDescription As String Implements ILKTableColumnEnumValuesViewModel.EnumDescription
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKTableColumnEnumValuesModel Is Nothing Then
                Return "(EnumDescription Value)"

            Else
                Return LKTableColumnEnumValuesModel.EnumDescription
            End If
        End Get
    End Property

    Public ReadOnly Property EnumDescription_Label As String
        Get
            Dim Label As String = ""

            If UserGetLabelDsc("EnumDescription", Label) = False Then
                Return XperiosLanguage.GetLanguageString("EnumDescription", "Enum Description")
            End If

            Return Label
        End Get
    End Property

    Public ReadOnly Property EnumDescription_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EnumDescription")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Same code-2 rule as EnumValue_Visible, applied to EnumDescription.
                    If EnumDescription = "" Then Return False Else Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Description As String Implements ILKTableColumnEnumValuesViewModel.Description
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKTableColumnEnumValuesModel Is Nothing Then
                Return "(Description Value)"

            Else
                Return LKTableColumnEnumValuesModel.Description
            End If
        End Get
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim Label As String = ""

            If UserGetLabelDsc("Description", Label) = False Then
                Return XperiosLanguage.GetLanguageString("Description", "Description")
            End If

            Return Label
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Description")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Same code-2 rule, applied to Description.
                    If Description = "" Then Return False Else Return True

            End Select

            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An abbreviation from GetAbbrv wins; only when it is empty is one derived from
            ' DisplayName, which comes from GetDisplayName.
            Dim Abbrv = GetAbbrv()
            If Abbrv = "" Then Abbrv = GetAbbreviation(DisplayName)
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' On failure the proxy reply is converted and returned, leaving the current record as it was;
    ''' on success the record is replaced, raising its change notification, and a newly constructed
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim Reply = Await New TableColumnEnumValuesProxy().TableColumnEnumValuesLookupItemAsync(ID)


        If Reply.Success = False Then
            Return Reply.ToServerReplyContext()

        Else
            LKTableColumnEnumValuesModel = Reply.Model
        End If

        Return New ServerReplyContext()

    End Function


End Class
