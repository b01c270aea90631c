' Wraps one resource category lookup record for binding. Each value property reads straight from
' the model held in the base class. The matching _Label, _Visible and _Formatted properties first
' ask for user-level overrides, then fall back to language strings, a fixed code-to-text mapping
' or a default visibility rule. In design mode, or before a model is set, the value properties
' return fixed sample values so a designer can render without data. EnsureItemLoadedAsync fills
' the model from the proxy on demand, through the same setter that raises the change notification.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Public Class LKResourceCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceCategoryViewModel

#Region "Ctor and Methods"


#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the Data model as an LKResourceCategoryModel
    ''' Use this property when interacting with the datamodel within the viewmodel
    ''' </summary>
    ''' <returns>p_LKResourceCategoryModel value as a LKResourceCategoryModel</returns>
    Public Property LKResourceCategoryModel As LKResourceCategoryModel Implements ILKResourceCategoryViewModel.LKResourceCategoryModel
        Get
            ' The model is stored once in the base class as LKBaseModel, and this cast exposes it
            ' with the concrete type. If LKBaseModel held a model of another type, this getter
            ' would throw an InvalidCastException.
            Return CType(LKBaseModel, LKResourceCategoryModel)
        End Get
        Set(value As LKResourceCategoryModel)
            LKBaseModel = value
            ' Only this property's name is raised. ID, ResourceCategoryDsc and the other readers
            ' have no backing fields and read the model afresh on each get.
            RaisePropertyChanged("LKResourceCategoryModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            'Check if design mode...
            If Bootstrapper.IsDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                ' Design mode or a missing model yields a fixed Guid, so the getter never
                ' dereferences a model that is not there.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceCategoryModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Label As String
        Get
            Dim LabelText As String = ""
            ' UserGetLabelDsc reports through its Boolean result whether a user-level label
            ' applies. Only when it returns False is the language string for the key used, with
            ' the English text as its default; otherwise LabelText is returned as the call left
            ' it.
            Dim r = UserGetLabelDsc("ResourceCategory", LabelText)
            If Not r Then
                LabelText = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other enum value maps
            ' to False, so this field shows unless a rule hides it.
            Select Case UserCodeCheckVisibility("ResourceCategory")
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

    Public ReadOnly Property ResourceCategoryDsc As String Implements ILKResourceCategoryViewModel.ResourceCategoryDsc
        Get
            'Check if design mode...
            If Bootstrapper.IsDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                Return "(ResourceCategoryDsc Value)"
            Else
                Return LKResourceCategoryModel.ResourceCategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryDsc_Label As String
        Get
            Dim LabelText As String = ""
            ' This is the same label fallback, keyed by the field name; its English default
            ' repeats the "Resource Category" text used by ResourceCategory_Label.
            Dim r = UserGetLabelDsc("ResourceCategoryDsc", LabelText)
            If Not r Then
                LabelText = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, the description shows only when it is non-empty. VB's =
                    ' treats Nothing as equal to "", so a missing description also hides it, while
                    ' the design-mode sample text keeps it visible.
                    If ResourceCategoryDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType As String Implements ILKResourceCategoryViewModel.ResourceCategoryType
        Get
            'Check if design mode...
            If Bootstrapper.IsDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                ' The sample code "C" lets ResourceCategoryType_Formatted show "Costumes" in the
                ' designer.
                Return "C"
            Else
                Return LKResourceCategoryModel.ResourceCategoryType
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Formatted As String
        Get
            Dim s = ""
            ' When UserGetFormattedValue returns True, s is returned as the call left it;
            ' otherwise the single-letter code is mapped below.
            Dim r = UserGetFormattedValue("ResourceCategoryType", s)
            If Not r Then
                Select Case ResourceCategoryType
                    ' Case Nothing also matches "", because VB string comparison treats the two as
                    ' equal. For example, "M" gives "Sheet Music" and an unlisted code such as "X"
                    ' gives "".
                    Case Nothing
                        Return ""
                    Case "C"
                        Return "Costumes"
                    Case "E"
                        Return "Equipment"
                    Case "I"
                        Return "Instruments"
                    Case "L"
                        Return "License"
                    Case "M"
                        Return "Sheet Music"
                    Case "S"
                        Return "Service"
                    Case Else
                        Return ""
                End Select
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Label As String
        Get
            Dim LabelText As String = ""
            ' This uses the same label fallback as the other _Label properties, keyed by
            ' "ResourceCategoryType".
            Dim r = UserGetLabelDsc("ResourceCategoryType", LabelText)
            If Not r Then
                LabelText = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the description, a type code that is empty or Nothing hides the
                    ' field when no user rule applies.
                    If ResourceCategoryType = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Costume_Visible As Boolean
        Get
            ' Each type option has its own visibility key. Like the option flags that follow it,
            ' this one shows unless the rule returns Hide or a value not listed here.
            Select Case UserCodeCheckVisibility("ResourceCategoryType_Costume")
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

    Public ReadOnly Property ResourceCategoryType_Equipment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType_Equipment")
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

    Public ReadOnly Property ResourceCategoryType_Instrument_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType_Instrument")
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

    Public ReadOnly Property ResourceCategoryType_License_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType_License")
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

    Public ReadOnly Property ResourceCategoryType_SheetMusic_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType_SheetMusic")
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

    Public ReadOnly Property ResourceCategoryType_Service_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType_Service")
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




    Public Overrides ReadOnly Property Archive As Boolean
        Get
            'Check if design mode...
            If Bootstrapper.IsDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                ' Without a model the item counts as not archived, so the collection's archive
                ' filter keeps it.
                Return False
            Else
                Return LKResourceCategoryModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelText As String = ""
            ' This uses the same label fallback, keyed by "Archive".
            Dim r = UserGetLabelDsc("Archive", LabelText)
            If Not r Then
                LabelText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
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


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName comes from the base class. When it yields an empty string, the
            ' description is shown instead.
            Dim s = GetDisplayName()
            If s = "" Then s = Me.ResourceCategoryDsc
            Return s
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The model is loaded through ResourceCategoryProxy only when none is set yet. If one is
    ''' already present, ID is not compared with it and nothing is fetched.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKResourceCategoryModel Is Nothing Then
            Dim l = Await New ResourceCategoryProxy().ResourceCategoryLookupItemAsync(ID)
            ' On failure the proxy result is converted and returned, and the model stays Nothing,
            ' so a later call tries the fetch again.
            If Not l.Success Then Return l.ToServerReplyContext
            ' Assigning through the property setter makes the LKResourceCategoryModel change
            ' notification fire.
            LKResourceCategoryModel = l.Model
        End If
        ' A new ServerReplyContext is returned both after a successful load and when the model was
        ' already present.
        Return New ServerReplyContext
    End Function

End Class
