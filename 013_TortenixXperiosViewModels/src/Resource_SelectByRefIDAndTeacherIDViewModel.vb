' Wraps one row of resource data, held in a Resource_SelectByRefIDAndTeacherIDModel, as a bindable
' list item that belongs to a Resource_SelectByRefIDAndTeacherIDViewModelCollection. Each field
' follows the same pattern: a value property that reads from and writes to ItemModel, plus _Label,
' _Visible and _ToolTip properties, and _IsChecked or _Formatted for nullable fields. Every setter
' writes through ChangePropertyValue, raises change notifications, marks the model and this item
' modified, flags the parent collection when attached, and reports the old value through
' PropertyModified. The constructor attaches the item to its collection, but ItemModel must be
' assigned afterwards; until then getters return defaults and setters do nothing.
Imports System.Threading
Imports HtmlAgilityPack
Imports Microsoft.SqlServer.Management.SqlParser.SqlCodeDom
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One entry of a resource list; list membership, the Attached and Modified flags, design-mode
''' detection and the user-override hooks (UserGetLabelDsc, UserCodeCheckVisibility,
''' UserDefinedToolTip) come from ListItemBaseViewModel.
''' </summary>
Public Class Resource_SelectByRefIDAndTeacherIDViewModel
  Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region "CollectionPropertys"
  ''' <summary>
  ''' Typed view of the inherited ParentListCollection. CType throws if that collection is of
  ''' another type and passes Nothing through, so callers guard with Attached or a Nothing check
  ''' before using it.
  ''' </summary>
  Public Overloads ReadOnly Property ParentCollection() As Resource_SelectByRefIDAndTeacherIDViewModelCollection
    Get
      Return CType(ParentListCollection, Resource_SelectByRefIDAndTeacherIDViewModelCollection)
    End Get
  End Property
  ''' <summary>
  ''' Typed wrapper over the inherited ItemModelBase; the setter stores the model without raising
  ''' any notification, so bindings read the new row only when they next query the properties.
  ''' </summary>
  Public Overloads Property ItemModel() As Resource_SelectByRefIDAndTeacherIDModel
    Get
      Return CType(ItemModelBase, Resource_SelectByRefIDAndTeacherIDModel)
    End Get
    Set(value As Resource_SelectByRefIDAndTeacherIDModel)
      ItemModelBase = value
    End Set
  End Property
#End Region

#Region "ViewModel Properties"

#Region "  Model  Archive"

  ''' <summary>
  ''' Boolean field with no null guard in its setter, since a Boolean cannot be Nothing.
  ''' </summary>
  <VSEditor("tblResource", "Archive")>
  Public Property Archive() As Boolean
    Get

      ' Inside the designer no model is loaded, so a fixed value is returned before ItemModel is
      ' touched.
      If Bootstrapper.IsDesignMode Then
        Return False
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.Archive
      End If
      ' With no model assigned yet the getter reports False rather than failing.
      Return False
    End Get
    Set(value As Boolean)
      ' Without a model the assignment is silently dropped; nothing is stored and no notification
      ' is raised.
      If ItemModel IsNot Nothing Then


        ' The previous value is captured before ChangePropertyValue writes the new one, because
        ' PropertyModified below needs the value as it was.
        Dim oldValue As Boolean = ItemModel.Archive
        ' Change notification for Archive fires only when ChangePropertyValue returns True; the
        ' bookkeeping that follows runs on every assignment, even one that repeats the current
        ' value.
        If ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive") Then
          RaisePropertyChanged("Archive")
        End If
        ' The model, this item and, when attached, the parent collection are all flagged, so a
        ' save routine working at any of those levels sees the edit.
        ItemModel.MarkAsModified()

        ' A detached item has no list to report to, so the collection flag is set only when
        ' Attached is True.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        ' Passes the field name and old value to the base class hook on every assignment, whether
        ' or not the value changed.
        PropertyModified("Archive", oldValue, True)

      End If
    End Set
  End Property

  ''' <summary>
  ''' A user-defined label from UserGetLabelDsc wins; only when it returns False is the language
  ''' lookup used, with the field key and a default English caption.
  ''' </summary>
  Public ReadOnly Property Archive_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("Archive", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return retStr
    End Get
  End Property

  ''' <summary>
  ''' Maps the visibility setting for this field: NoSet hides it, Show shows it, UserCode applies
  ''' the rule below, and any other enum value hides it.
  ''' </summary>
  Public ReadOnly Property Archive_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' For Archive both the View branch and the other modes return True, so UserCode shows it
        ' in every mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  Archive_Visible
            '&USERCODE_END_LOCAL  Archive_Visible
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  ''' <summary>
  ''' A custom tooltip from UserDefinedToolTip is used when present; an empty or Nothing result (VB
  ''' treats both as equal to "") falls back to the default prompt.
  ''' </summary>
  Public ReadOnly Property Archive_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("Archive")

      If tipStr = "" Then
        tipStr = "Enter Archive"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  LocationSection"

  ''' <summary>
  ''' The attribute tags the field with table tblResource, column LocationSection and MaxLength 30;
  ''' the setter itself does not check length.
  ''' </summary>
  <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
  Public Property LocationSection() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(LocationSection Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.LocationSection
      End If
      ' Returns Nothing, not "", when no model is assigned; VB string comparison still treats this
      ' as equal to "".
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored, so a string field cannot be cleared to Nothing through
      ' this property, only set to "".
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.LocationSection
          If ChangePropertyValue(Of String)(ItemModel.LocationSection, value, "LocationSection") Then
            RaisePropertyChanged("LocationSection")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("LocationSection", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property LocationSection_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("LocationSection", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property LocationSection_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("LocationSection")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          ' In View mode an empty field is hidden; because VB compares Nothing equal to "", a
          ' value of Nothing or "" returns False while "B2" returns True. Edit mode always shows
          ' the field so it can be filled in.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  LocationSection_Visible
            '&USERCODE_END_LOCAL  LocationSection_Visible
            If LocationSection = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property LocationSection_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("LocationSection")

      If tipStr = "" Then
        tipStr = "Enter LocationSection"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  Make"

  ''' <summary>
  ''' Same pattern as LocationSection, with MaxLength 50 on the attribute and the same guard that
  ''' drops Nothing assignments.
  ''' </summary>
  <VSEditor("tblResource", "Make", MaxLength:=50)>
  Public Property Make() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(Make Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.Make
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.Make
          If ChangePropertyValue(Of String)(ItemModel.Make, value, "Make") Then
            RaisePropertyChanged("Make")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("Make", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Make_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("Make", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("Make", "Make")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property Make_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Make")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          ' As with LocationSection, View mode hides an empty or Nothing Make and other modes
          ' always show it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  Make_Visible
            '&USERCODE_END_LOCAL  Make_Visible
            If Make = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property Make_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("Make")

      If tipStr = "" Then
        tipStr = "Enter Make"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  Model"

  ''' <summary>
  ''' This view-model property named Model is a data column, distinct from ItemModel, which holds
  ''' the whole row.
  ''' </summary>
  <VSEditor("tblResource", "Model", MaxLength:=50)>
  Public Property Model() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(Model Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.Model
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.Model
          If ChangePropertyValue(Of String)(ItemModel.Model, value, "Model") Then
            RaisePropertyChanged("Model")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("Model", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Model_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("Model", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("Model", "Model")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property Model_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Model")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  Model_Visible
            '&USERCODE_END_LOCAL  Model_Visible
            If Model = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property Model_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("Model")

      If tipStr = "" Then
        tipStr = "Enter Model"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  RefID"

  ''' <summary>
  ''' Reference identifier column with MaxLength 20 on the attribute; the setter drops Nothing like
  ''' the other string fields.
  ''' </summary>
  <VSEditor("tblResource", "RefID", MaxLength:=20)>
  Public Property RefID() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(RefID Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.RefID
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.RefID
          If ChangePropertyValue(Of String)(ItemModel.RefID, value, "RefID") Then
            RaisePropertyChanged("RefID")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("RefID", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property RefID_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("RefID", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property RefID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("RefID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          ' An empty RefID is hidden only in View mode; edit modes keep it visible.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  RefID_Visible
            '&USERCODE_END_LOCAL  RefID_Visible
            If RefID = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property RefID_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("RefID")

      If tipStr = "" Then
        tipStr = "Enter RefID"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  ResourceDsc"

  ''' <summary>
  ''' Description column with MaxLength 100; read and written on the same model row as the other
  ''' fields.
  ''' </summary>
  <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
  Public Property ResourceDsc() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(ResourceDsc Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceDsc
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.ResourceDsc
          If ChangePropertyValue(Of String)(ItemModel.ResourceDsc, value, "ResourceDsc") Then
            RaisePropertyChanged("ResourceDsc")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("ResourceDsc", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ResourceDsc_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("ResourceDsc", retStr) = False Then
        ' The default caption here is "Resource", not the key text, so a missing translation still
        ' shows a short label.
        retStr = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property ResourceDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ResourceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  ResourceDsc_Visible
            '&USERCODE_END_LOCAL  ResourceDsc_Visible
            If ResourceDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ResourceDsc_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("ResourceDsc")

      If tipStr = "" Then
        tipStr = "Enter ResourceDsc"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  ResourceGroupDsc"

  ''' <summary>
  ''' The attribute names table tblResourceGroup, yet the value is read from and written to this
  ''' row's own model like every other field.
  ''' </summary>
  <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
  Public Property ResourceGroupDsc() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(ResourceGroupDsc Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceGroupDsc
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.ResourceGroupDsc
          If ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
            RaisePropertyChanged("ResourceGroupDsc")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("ResourceGroupDsc", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ResourceGroupDsc_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("ResourceGroupDsc", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ResourceGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  ResourceGroupDsc_Visible
            '&USERCODE_END_LOCAL  ResourceGroupDsc_Visible
            If ResourceGroupDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ResourceGroupDsc_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("ResourceGroupDsc")

      If tipStr = "" Then
        tipStr = "Enter ResourceGroupDsc"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  ResourceID"

  ''' <summary>
  ''' Guid field; a value type, so there is no Nothing guard on the setter.
  ''' </summary>
  <VSEditor("tblResource", "ResourceID")>
  Public Property ResourceID() As System.Guid
    Get

      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceID
      End If
      ' Nothing converted to System.Guid yields the default Guid value, so callers cannot tell a
      ' missing model from a row holding that value.
      Return Nothing
    End Get
    Set(value As System.Guid)
      If ItemModel IsNot Nothing Then


        Dim oldValue As System.Guid = ItemModel.ResourceID
        If ChangePropertyValue(Of System.Guid)(ItemModel.ResourceID, value, "ResourceID") Then
          RaisePropertyChanged("ResourceID")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ResourceID", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property ResourceID_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("ResourceID", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property ResourceID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ResourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          ' Like Archive, UserCode shows ResourceID in every view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  ResourceID_Visible
            '&USERCODE_END_LOCAL  ResourceID_Visible
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ResourceID_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("ResourceID")

      If tipStr = "" Then
        tipStr = "Enter ResourceID"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  ResourceTypeDsc"

  ''' <summary>
  ''' The attribute names table tblResourceType, while storage stays on this row's model.
  ''' </summary>
  <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
  Public Property ResourceTypeDsc() As String
    Get

      If Bootstrapper.IsDesignMode Then
        Return "(ResourceTypeDsc Value)"
      End If

      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceTypeDsc
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then


          Dim oldValue As String = ItemModel.ResourceTypeDsc
          If ChangePropertyValue(Of String)(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then
            RaisePropertyChanged("ResourceTypeDsc")
            ' Also notifies ResourceTypeDsc_Visible, because in View mode visibility depends on
            ' whether this value is empty.
            RaisePropertyChanged("ResourceTypeDsc_Visible")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("ResourceTypeDsc", oldValue, True)

        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ResourceTypeDsc_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("ResourceTypeDsc", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
      End If
      Return retStr
    End Get
  End Property

  Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ResourceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  ResourceTypeDsc_Visible
            '&USERCODE_END_LOCAL  ResourceTypeDsc_Visible
            If ResourceTypeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ResourceTypeDsc_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("ResourceTypeDsc")

      If tipStr = "" Then
        tipStr = "Enter ResourceTypeDsc"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  TeacherID"

  ''' <summary>
  ''' Nullable Guid; Nothing is a valid stored value and means no teacher is set.
  ''' </summary>
  <VSEditor("tblResource", "TeacherID")>
  Public Property TeacherID() As System.Nullable(Of System.Guid)
    Get

      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel IsNot Nothing Then
        ' Returns the model value only when it has one; otherwise Nothing, so an empty model and a
        ' missing model look the same.
        If ItemModel.TeacherID.HasValue Then
          Return ItemModel.TeacherID
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      If ItemModel IsNot Nothing Then


        Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.TeacherID
        ' Unlike the string fields, Nothing is passed through here, which is how a teacher is
        ' cleared.
        If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.TeacherID, value, "TeacherID") Then
          RaisePropertyChanged("TeacherID")
          ' TeacherID_Visible depends on HasValue in View mode, so it is re-queried whenever the
          ' value changes.
          RaisePropertyChanged("TeacherID_Visible")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("TeacherID", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property TeacherID_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("TeacherID", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If
      Return retStr
    End Get
  End Property

  ''' <summary>
  ''' Checkbox binding derived from TeacherID; ticked exactly when TeacherID holds a value.
  ''' </summary>
  Public Property TeacherID_IsChecked As Boolean
    Get
      Return TeacherID.HasValue
    End Get
    Set(value As Boolean)
      ' Records whether a value existed before the change, for the PropertyModified call at the
      ' end.
      Dim oldValue As Boolean = TeacherID.HasValue
      If Not value Then
        ' Unticking clears the teacher through the TeacherID setter, which performs the model and
        ' collection bookkeeping and its own notifications.
        TeacherID = Nothing
      Else
        ' Ticking keeps the chosen teacher and fills in none; an empty box stays empty.
        If Not TeacherID.HasValue Then TeacherID = Nothing
      End If

      ' Raised unconditionally so the checkbox and visibility bindings refresh even when the
      ' assignment above changed nothing.
      RaisePropertyChanged("TeacherID_IsChecked")
      RaisePropertyChanged("TeacherID_Visible")
      PropertyModified("TeacherID_IsChecked", oldValue, True)

    End Set
  End Property

  Public ReadOnly Property TeacherID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          ' In View mode a row without a teacher hides this field; other modes show it so one can
          ' be entered.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  TeacherID_Visible
            '&USERCODE_END_LOCAL  TeacherID_Visible
            If TeacherID.HasValue = False Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property TeacherID_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("TeacherID")

      If tipStr = "" Then
        tipStr = "Enter TeacherID"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  TuitionApplicant"

  ''' <summary>
  ''' Nullable Guid with the same read, write and clearing behaviour as TeacherID.
  ''' </summary>
  <VSEditor("tblResource", "TuitionApplicant")>
  Public Property TuitionApplicant() As System.Nullable(Of System.Guid)
    Get

      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.TuitionApplicant.HasValue Then
          Return ItemModel.TuitionApplicant
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      If ItemModel IsNot Nothing Then


        Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.TuitionApplicant
        If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
          RaisePropertyChanged("TuitionApplicant")
          RaisePropertyChanged("TuitionApplicant_Visible")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("TuitionApplicant", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property TuitionApplicant_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("TuitionApplicant", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      End If
      Return retStr
    End Get
  End Property

  ''' <summary>
  ''' Ticked exactly when TuitionApplicant holds a value; unticking routes a Nothing through the
  ''' TuitionApplicant setter.
  ''' </summary>
  Public Property TuitionApplicant_IsChecked As Boolean
    Get
      Return TuitionApplicant.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = TuitionApplicant.HasValue
      If Not value Then
        TuitionApplicant = Nothing
      Else
        ' Ticking keeps the chosen applicant and fills in none; an empty box stays empty.
        If Not TuitionApplicant.HasValue Then TuitionApplicant = Nothing
      End If

      RaisePropertyChanged("TuitionApplicant_IsChecked")
      RaisePropertyChanged("TuitionApplicant_Visible")
      PropertyModified("TuitionApplicant_IsChecked", oldValue, True)

    End Set
  End Property

  ''' <summary>
  ''' View mode hides the field when no applicant is set.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  TuitionApplicant_Visible
            '&USERCODE_END_LOCAL  TuitionApplicant_Visible
            If TuitionApplicant.HasValue = False Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("TuitionApplicant")

      If tipStr = "" Then
        tipStr = "Enter TuitionApplicant"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#Region "  Model  TuitionApplicantAssignedDate"

  ''' <summary>
  ''' Display text for the date: a user formatter from UserGetFormattedValue wins; otherwise a set
  ''' date is written as two-digit day, abbreviated month name in the current UI culture and
  ''' two-digit year, and an unset date gives "".
  ''' </summary>
  Public ReadOnly Property TuitionApplicantAssignedDate_Formatted As String
    Get

      Dim retStr As String = ""
      If UserGetFormattedValue("TuitionApplicantAssignedDate", retStr) = False Then

        If TuitionApplicantAssignedDate.HasValue Then
          ' CurrentUICulture controls the month abbreviation, so the same date can show different
          ' text under different UI languages.
          retStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicantAssignedDate)
        End If

      End If

      Return retStr
    End Get
  End Property


  ''' <summary>
  ''' Nullable date column; Nothing means no assigned date.
  ''' </summary>
  <VSEditor("tblResource", "TuitionApplicantAssignedDate")>
  Public Property TuitionApplicantAssignedDate() As System.Nullable(Of DateTime)
    Get

      If Bootstrapper.IsDesignMode Then
        Return New System.Nullable(Of DateTime)(CDate("01-Jan-2000"))
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.TuitionApplicantAssignedDate.HasValue Then
          Return ItemModel.TuitionApplicantAssignedDate
        End If

      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of DateTime))
      If ItemModel IsNot Nothing Then

        Dim oldValue As System.Nullable(Of DateTime) = ItemModel.TuitionApplicantAssignedDate
        ' On a real change, three notifications go out because _Formatted and _Visible both derive
        ' from this value.
        If ChangePropertyValue(Of System.Nullable(Of DateTime))(ItemModel.TuitionApplicantAssignedDate, value, "TuitionApplicantAssignedDate") Then
          RaisePropertyChanged("TuitionApplicantAssignedDate")
          RaisePropertyChanged("TuitionApplicantAssignedDate_Formatted")
          RaisePropertyChanged("TuitionApplicantAssignedDate_Visible")
        End If

        ItemModel.MarkAsModified()
        ' As in the other setters, the collection flag is set only for an attached item, while the
        ' model and item flags are always set.
        If Attached Then ParentCollection.Modified = True

        Modified = True
        PropertyModified("TuitionApplicantAssignedDate", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property TuitionApplicantAssignedDate_Label As String
    Get
      Dim retStr As String = ""
      If UserGetLabelDsc("TuitionApplicantAssignedDate", retStr) = False Then
        retStr = XperiosLanguage.GetLanguageString("TuitionApplicantAssignedDate", "Tuition Applicant Assigned Date")
      End If
      Return retStr
    End Get
  End Property

  ''' <summary>
  ''' Checkbox that adds or removes the date, ticked exactly when a date is stored.
  ''' </summary>
  Public Property TuitionApplicantAssignedDate_IsChecked As Boolean
    Get
      Return TuitionApplicantAssignedDate.HasValue
    End Get
    Set(value As Boolean)

      ' Captured before the date is changed, so PropertyModified reports whether a date existed
      ' beforehand.
      Dim oldValue As Boolean = TuitionApplicantAssignedDate.HasValue
      If Not value Then
        TuitionApplicantAssignedDate = Nothing
      Else
        ' Ticking stores today's date with the time part removed, replacing any date already
        ' stored.
        TuitionApplicantAssignedDate = DateTime.Now.Date
      End If

      ' Raised after the date setter has already sent its own notifications, so the checkbox
      ' refreshes whether or not the date changed.
      RaisePropertyChanged("TuitionApplicantAssignedDate_IsChecked")
      RaisePropertyChanged("TuitionApplicantAssignedDate_Visible")
      PropertyModified("TuitionApplicantAssignedDate_IsChecked", oldValue, True)

    End Set
  End Property

  ''' <summary>
  ''' View mode hides the field when no date is stored; other modes show it.
  ''' </summary>
  Public ReadOnly Property TuitionApplicantAssignedDate_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicantAssignedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoSet
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '&USERCODE_START_LOCAL  TuitionApplicantAssignedDate_Visible
            '&USERCODE_END_LOCAL  TuitionApplicantAssignedDate_Visible
            If Not TuitionApplicantAssignedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property TuitionApplicantAssignedDate_ToolTip As String
    Get
      Dim tipStr As String = UserDefinedToolTip("TuitionApplicantAssignedDate")

      If tipStr = "" Then
        tipStr = "Enter TuitionApplicantAssignedDate"
      End If

      Return tipStr
    End Get
  End Property

#End Region

#End Region

#Region "IListItemViewModel Implementation"
  ''' <summary>
  ''' Null-safe pass-through to the collection's owner; an item with no collection returns Nothing
  ''' instead of throwing.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property
  ''' <summary>
  ''' Same null-safe delegation as above, for the containing view model.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region

#Region "Constructor and reset procs"
  ''' <summary>
  ''' Creates the item for a collection; when Attach is True the item adds itself to that
  ''' collection's VmList, so the caller must not add it again or it appears twice.
  ''' </summary>
  Public Sub New(ParentCollection As Resource_SelectByRefIDAndTeacherIDViewModelCollection, Attach As Boolean)
    ' In the designer no parent is recorded and nothing is attached, leaving Attached at its
    ' default.
    If Bootstrapper.IsDesignMode = False Then
      ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' Item type description passed to the base class, set before the initialisation calls below
    ' run.
    ItemTypeDsc = "Resource_SelectByRefIDAndTeacherIDs"

    ' The base class setup runs after the parent and Attached are set, so it can rely on them; the
    ' toolbar is defined last.
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

#End Region

#Region "Visualstudio Designer Support"
  ''' <summary>
  ''' Designer-only instance built on a fresh empty collection with a blank model.
  ''' </summary>
  Public Shared ReadOnly Property Resource_SelectByRefIDAndTeacherIDViewModel_DesignMode As Resource_SelectByRefIDAndTeacherIDViewModel
    Get
      Dim model As New Resource_SelectByRefIDAndTeacherIDViewModel(New Resource_SelectByRefIDAndTeacherIDViewModelCollection(), True)

      Dim theModel As New Resource_SelectByRefIDAndTeacherIDModel
      ' A blank model is assigned so ItemModel is not Nothing; in design mode the getters still
      ' return their fixed values rather than reading it.
      model.ItemModelBase = CType(theModel, IBaseModel)

      Return model
    End Get
  End Property
#End Region

End Class
