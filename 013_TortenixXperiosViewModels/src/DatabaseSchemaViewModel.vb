' Builds an expandable diagram of database tables. DatabaseSchemaViewModel creates a root node for
' an anchor table and owns the shared Types and Associations collections that every node reads.
' Each TableEntity node lists its columns and one NavigationProperty per relationship in which its
' table is the parent. Checking a NavigationProperty calls back into its owning TableEntity, which
' asks the view model to load the child table as a new node to the right and link the two with a
' TableAssociation. Unchecking removes that child, its checked descendants and its links. Node
' heights come from DisplayHeight and DatabaseSchemaConstants, and ReloadOffsets restacks sibling
' nodes whenever a node is added, removed, expanded or collapsed.
Imports System.Collections.ObjectModel

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class DatabaseSchemaViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' Every node in the diagram, root and loaded children alike; TableEntity.ChildTables filters
    ''' this list by parent key, so it is the single source of the tree's shape.
    ''' </summary>
    Private m_Types As ObservableCollection(Of TableEntity)
    Public Property Types As ObservableCollection(Of TableEntity)
        Get
            Return Me.m_Types
        End Get
        Set(value As ObservableCollection(Of TableEntity))
            If Me.ChangePropertyValue(Me.m_Types, value) Then
                RaisePropertyChanged("Types")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Links drawn between parent and child nodes, added in LoadTableEntity and removed in
    ''' TableEntity.RemoveChildTableEntity.
    ''' </summary>
    Private m_Associations As ObservableCollection(Of TableAssociation)
    Public Property Associations As ObservableCollection(Of TableAssociation)
        Get
            Return Me.m_Associations
        End Get
        Set(value As ObservableCollection(Of TableAssociation))
            If Me.ChangePropertyValue(Me.m_Associations, value) Then
                RaisePropertyChanged("Associations")
            End If
        End Set
    End Property

    Dim Relationships As New List(Of DataSchemaRelationshipModel)

    Dim AnchorTable As String

    ''' <summary>
    ''' Creates the root node, using the anchor table as its key, name and table name, at position
    ''' (0, 0) with no parent. Types and Associations are created first because LoadTableEntity adds
    ''' to them.
    ''' </summary>
    Public Sub New(ByVal AnchorTable As String)
        Dim S As New DatabaseSchema

        Me.AnchorTable = AnchorTable
        Relationships = S.GetRelationships

        Types = New ObservableCollection(Of TableEntity)
        Associations = New ObservableCollection(Of TableAssociation)

        LoadTableEntity(AnchorTable, AnchorTable, AnchorTable, New NodePoint(0, 0), Nothing)
    End Sub

    ''' <summary>
    ''' Builds one node for TableName and returns it after adding it to Types. It fills the columns
    ''' and navigation properties from the schema, links the node to ParentTableEntity when there is
    ''' one, and adds six anchor points. Key must be unique within Types, since ChildTables and
    ''' RemoveChildTableEntity find nodes by key; child nodes receive the key built by
    ''' NavigationProperty.IsChecked.
    ''' </summary>
    Public Function LoadTableEntity(ByVal Key As String, ByVal Name As String, ByVal TableName As String, ByVal NodePoint As NodePoint, ByVal ParentTableEntity As TableEntity) As TableEntity
        Dim ST As New DatabaseSchema

        ' DatabaseSchemaViewModel is set before the expand flags in this initializer because their
        ' setters can run ReloadOffsets, which reads Types through ChildTables. New nodes start
        ' collapsed, with both sections open.
        Dim T As New TableEntity With {
            .Key = Key,
            .Name = Name,
            .TableName = TableName,
            .ParentTableEntity = ParentTableEntity,
            .Position = NodePoint,
            .ColumnProperties = New ObservableCollection(Of ColumnProperty),
            .NavigationProperties = New ObservableCollection(Of NavigationProperty),
            .DatabaseSchemaViewModel = Me,
            .IsExpanded = False,
            .IsExpandedCol = True,
            .IsExpandedExp = True
        }

        ' The root node has no parent, so it gets no association and keeps IsExpanded False.
        If Not ParentTableEntity Is Nothing Then
            ' A child takes its parent's collapsed or expanded state, so a newly loaded node
            ' matches the size of its siblings.
            T.IsExpanded = ParentTableEntity.IsExpanded

            Dim A As New TableAssociation With {
                .End1Name = ParentTableEntity.Key,
                .End2Name = T.Key,
                .PointFromName = "Right",
                .PointToName = "Left"
        }
            ' Contains uses the IEquatable Equals below, which ignores direction, so a link
            ' between the same two keys is stored only once, whichever end it was created from.
            If Not Associations.Contains(A) Then
                Associations.Add(A)
            End If
        End If

        Dim ColPoint = New NodePoint(NodePoint.x, NodePoint.y + DatabaseSchemaConstants.NodeHeaderHeight)

        Dim Cols = LocalDatabase.GetTableColumns(TableName)
        ' Columns are listed alphabetically, whatever order LocalDatabase returns them in.
        For Each Col In Cols.ObjectList.OrderBy(Function(x) x.Name)
            T.ColumnProperties.Add(New ColumnProperty With {
                .Name = Col.Name,
                .PK = Col.PK,
                .Type = Col.Type
            })
        Next

        ' One navigation property is created for each relationship in which this table is the
        ' parent, so a table referenced through two columns gets two entries, each naming its own
        ' parent column.
        For Each Relationship In ST.GetRelationships.Where(Function(x) x.ParentTableName = TableName)
            ' The child's display name drops the first three characters of the child table name.
            ' When the remainder starts with "DL", those two characters are also dropped and the
            ' rest is passed through GetLabel before being pluralised. Otherwise the remainder is
            ' only pluralised. The result forms names such as "<ParentColumn> to <plural child
            ' name>".
            Dim ChildName = Relationship.ChildTableName.Substring(3)
            If ChildName.StartsWith("DL") Then
                ChildName = ChildName.Substring(2)
                ChildName = CoreFunctions.GetLabel(ChildName)
                ChildName = CoreFunctions.Plural(ChildName)
            Else
                ChildName = CoreFunctions.Plural(ChildName)
            End If
            Dim NavProp As New NavigationProperty With {
                .Association = Relationship.RelationshipName,
                .Name = Relationship.ParentColumnName & " to " & ChildName,
                .FromRole = Relationship.ParentTableName,
                .ToRole = Relationship.ChildTableName,
                .ParentColumnName = Relationship.ParentColumnName,
                .ChildColumnName = Relationship.ChildColumnName,
                .ParentTableEntity = T
            }
            T.NavigationProperties.Add(NavProp)

            ' The parent-side column of each relationship is flagged as a foreign key. This
            ' removes it from Visible, AvailableColumnProperties and the column count in
            ' DisplayHeight.
            Dim Col = T.ColumnProperties.Where(Function(x) x.Name = Relationship.ParentColumnName).FirstOrDefault
            Col.FK = True
        Next

        ' Anchor points are relative to the node's box, with 0 and 1 being the edges and 0.5 the
        ' middle. "Right" and "Left" are the names used by TableAssociation and NavigationProperty
        ' for their link ends.
        T.EntityPoints = New ObservableCollection(Of EntityPoint)
        T.EntityPoints.Add(New EntityPoint With {.Name = "Left", .Position = New NodePoint(0.0, 0.5)})
        T.EntityPoints.Add(New EntityPoint With {.Name = "LeftTop", .Position = New NodePoint(0.0, 0.0)})
        T.EntityPoints.Add(New EntityPoint With {.Name = "LeftBottom", .Position = New NodePoint(0.0, 1.0)})
        T.EntityPoints.Add(New EntityPoint With {.Name = "Right", .Position = New NodePoint(1.0, 0.5)})
        T.EntityPoints.Add(New EntityPoint With {.Name = "RightTop", .Position = New NodePoint(1.0, 0.0)})
        T.EntityPoints.Add(New EntityPoint With {.Name = "RightBottom", .Position = New NodePoint(1.0, 1.0)})

        ' The node is added only once it is fully built, so collection observers never see a node
        ' without columns or anchors.
        Types.Add(T)

        Return T
    End Function

End Class

''' <summary>
''' A link between two nodes, identified by their keys, drawn from the parent's "Right" point to the
''' child's "Left" point.
''' </summary>
Public Class TableAssociation
    Inherits BaseViewModel
    Implements IEquatable(Of TableAssociation)

    Private m_End1Name As String
    Public Property End1Name As String
        Get
            Return Me.m_End1Name
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_End1Name, value) Then
                RaisePropertyChanged("End1Name")
            End If
        End Set
    End Property

    Private m_End2Name As String
    Public Property End2Name As String
        Get
            Return Me.m_End2Name
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_End2Name, value) Then
                RaisePropertyChanged("End2Name")
            End If
        End Set
    End Property

    Private m_PointFromName As String
    Public Property PointFromName As String
        Get
            Return Me.m_PointFromName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_PointFromName, value) Then
                RaisePropertyChanged("PointFromName")
            End If
        End Set
    End Property

    Private m_PointToName As String
    Public Property PointToName As String
        Get
            Return Me.m_PointToName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_PointToName, value) Then
                RaisePropertyChanged("PointToName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Two links are equal when they join the same two keys in either direction. For example, A to
    ''' B equals B to A. This is the test that Associations.Contains uses.
    ''' </summary>
    Private Overloads Function Equals(other As TableAssociation) As Boolean Implements IEquatable(Of TableAssociation).Equals
        If Me.End1Name = other.End1Name AndAlso Me.End2Name = other.End2Name Then
            Return True
        ElseIf Me.End1Name = other.End2Name AndAlso Me.End2Name = other.End1Name Then
            Return True
        End If

        Return False
    End Function
End Class

Public Class TableEntity
    Inherits BaseViewModel

    Private m_Key As String
    Public Property Key As String
        Get
            Return Me.m_Key
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_Key, value) Then
                RaisePropertyChanged("Key")
            End If
        End Set
    End Property

    Private m_Name As String
    Public Property Name As String
        Get
            Return Me.m_Name
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_Name, value) Then
                RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    Private m_TableName As String
    Public Property TableName As String
        Get
            Return Me.m_TableName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_TableName, value) Then
                RaisePropertyChanged("TableName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Strips a leading "tbl" from Name before passing it through GetLabel. A name such as
    ''' "tblPupil" goes through as "Pupil", while names without the prefix go through unchanged.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim Copy As String = Me.Name
            If Copy.StartsWith("tbl") Then Copy = Copy.Substring(3)
            Return CoreFunctions.GetLabel(Copy)
        End Get
    End Property

    Private m_FillColor As TortenixCoreEnums.StandardColoursEnum = TortenixCoreEnums.StandardColoursEnum.BackgroundContrast4
    Public Property FillColor As TortenixCoreEnums.StandardColoursEnum
        Get
            Return Me.m_FillColor
        End Get
        Set(value As TortenixCoreEnums.StandardColoursEnum)
            If Me.ChangePropertyValue(Me.m_FillColor, value) Then
                RaisePropertyChanged("FillColor")
            End If
        End Set
    End Property

    Private m_IsChecked As Boolean
    ''' <summary>
    ''' Checking or unchecking a node applies the same value to each of its columns.
    ''' </summary>
    Public Property IsChecked As Boolean
        Get
            Return Me.m_IsChecked
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_IsChecked, value) Then
                RaisePropertyChanged("IsChecked")
                For Each Col In ColumnProperties
                    Col.IsChecked = value
                Next
            End If
        End Set
    End Property

    Private m_Position As NodePoint
    Public Property Position As NodePoint
        Get
            Return Me.m_Position
        End Get
        Set(value As NodePoint)
            If Me.ChangePropertyValue(Me.m_Position, value) Then
                RaisePropertyChanged("Position")
            End If
        End Set
    End Property

    Private m_ColumnProperties As ObservableCollection(Of ColumnProperty)
    Public Property ColumnProperties As ObservableCollection(Of ColumnProperty)
        Get
            Return Me.m_ColumnProperties
        End Get
        Set(value As ObservableCollection(Of ColumnProperty))
            If Me.ChangePropertyValue(Me.m_ColumnProperties, value) Then
                RaisePropertyChanged("ColumnProperties")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only columns that are not primary keys, not foreign keys and still Required.
    ''' </summary>
    Public ReadOnly Property AvailableColumnProperties As IEnumerable(Of ColumnProperty)
        Get
            Return Me.ColumnProperties.Where(Function(x) x.Visible)
        End Get
    End Property

    Private m_NavigationProperties As ObservableCollection(Of NavigationProperty)
    Public Property NavigationProperties As ObservableCollection(Of NavigationProperty)
        Get
            Return Me.m_NavigationProperties
        End Get
        Set(value As ObservableCollection(Of NavigationProperty))
            If Me.ChangePropertyValue(Me.m_NavigationProperties, value) Then
                RaisePropertyChanged("NavigationProperties")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Navigation properties whose Required flag is set.
    ''' </summary>
    Public ReadOnly Property AvailableNavigationProperties As IEnumerable(Of NavigationProperty)
        Get
            Return Me.NavigationProperties.Where(Function(x) x.Visible)
        End Get
    End Property

    Private m_EntityPoints As ObservableCollection(Of EntityPoint)
    Public Property EntityPoints As ObservableCollection(Of EntityPoint)
        Get
            Return Me.m_EntityPoints
        End Get
        Set(value As ObservableCollection(Of EntityPoint))
            If Me.ChangePropertyValue(Me.m_EntityPoints, value) Then
                RaisePropertyChanged("EntityPoints")
            End If
        End Set
    End Property

    Private m_IsExpanded As Boolean
    ''' <summary>
    ''' Expanding or collapsing changes DisplayHeight, so the node notifies that property too and
    ''' restacks the nodes around it.
    ''' </summary>
    Public Property IsExpanded As Boolean
        Get
            Return Me.m_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_IsExpanded, value) Then
                RaisePropertyChanged("IsExpanded")
                RaisePropertyChanged("DisplayHeight")

                ReloadOffsets()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set once in LoadTableEntity and used to reach the shared Types and Associations; it raises
    ''' no change notification.
    ''' </summary>
    Dim _DatabaseSchemaViewModel As DatabaseSchemaViewModel
    Public Property DatabaseSchemaViewModel As DatabaseSchemaViewModel
        Get
            Return Me._DatabaseSchemaViewModel
        End Get
        Set(value As DatabaseSchemaViewModel)
            Me._DatabaseSchemaViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Height used to stack nodes. A collapsed node is a fixed 60 (20 × 3). An expanded node adds
    ''' top and bottom spacing, the header and two section headers, plus 14 per visible column and
    ''' 14 per navigation property (visible or not), each section capped at 300 and padded by 4 when
    ''' open. For example, 3 visible columns and 2 navigation properties, both open, give
    ''' 20+40+15+46+15+32+20 = 188.
    ''' </summary>
    Public ReadOnly Property DisplayHeight As Integer
        Get
            If Not Me.IsExpanded Then
                Return DatabaseSchemaConstants.NodeYOffset * 3
            End If

            Dim Height As Integer = DatabaseSchemaConstants.NodeYOffset

            Height += DatabaseSchemaConstants.NodeHeaderHeight

            Height += DatabaseSchemaConstants.SectionHeaderHeight
            Dim ColHeight As Integer = 0
            ' A closed column section contributes only its header height.
            If Me.IsExpandedCol Then
                For Each Col In Me.ColumnProperties
                    If Col.Visible Then ColHeight += DatabaseSchemaConstants.PropertyHeight
                Next
                ' At 22 visible columns the list would reach 308, so it is held at 300.
                If ColHeight > DatabaseSchemaConstants.MaxSectionHeight Then ColHeight = DatabaseSchemaConstants.MaxSectionHeight
                Height += ColHeight + 4
            End If

            Dim ExpHeight As Integer = 0
            ' The navigation section header is counted whether or not the section is open.
            Height += DatabaseSchemaConstants.SectionHeaderHeight
            If Me.IsExpandedExp Then
                For Each Exp In Me.NavigationProperties
                    ExpHeight += DatabaseSchemaConstants.PropertyHeight
                Next
                If ExpHeight > DatabaseSchemaConstants.MaxSectionHeight Then ExpHeight = DatabaseSchemaConstants.MaxSectionHeight
                Height += ExpHeight + 4
            End If

            Height += DatabaseSchemaConstants.NodeYOffset

            Return Height
        End Get
    End Property

    ''' <summary>
    ''' Nodes whose parent has this node's key. The list is worked out fresh from the shared Types
    ''' on each read, so it reflects loads and removals at once.
    ''' </summary>
    Public ReadOnly Property ChildTables As IEnumerable(Of TableEntity)
        Get
            Return Me.DatabaseSchemaViewModel.Types.Where(Function(x) Not x.ParentTableEntity Is Nothing AndAlso x.ParentTableEntity.Key = Me.Key)
        End Get
    End Property

    Private m_ParentTableEntity As TableEntity
    Public Property ParentTableEntity As TableEntity
        Get
            Return Me.m_ParentTableEntity
        End Get
        Set(value As TableEntity)
            If Me.ChangePropertyValue(Me.m_ParentTableEntity, value) Then
                RaisePropertyChanged("ParentTableEntity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Places the new child to the right of this node by NodeXOffset, below the existing children.
    ''' It sums each child's DisplayHeight plus a 20 gap, so children of heights 60 and 188 put the
    ''' new one 288 below this node. ReloadOffsets then restacks the siblings.
    ''' </summary>
    Public Sub LoadChildTableEntity(ByVal Key As String, ByVal Name As String, ByVal TableName As String)
        Dim YOffset As Integer = 0
        For Each Child In ChildTables
            YOffset += Child.DisplayHeight + DatabaseSchemaConstants.NodeYOffset
        Next

        Dim ColPoint = New NodePoint(Me.Position.x + DatabaseSchemaConstants.NodeXOffset, Me.Position.y + YOffset)
        Me.DatabaseSchemaViewModel.LoadTableEntity(Key, Name, TableName, ColPoint, Me)

        ReloadOffsets()
    End Sub

    ''' <summary>
    ''' Removes the child with the given key. Unchecking its checked navigation properties first
    ''' runs their IsChecked setters, which remove the grandchildren the same way, so the whole
    ''' checked branch goes before the child itself. The links that point into the child are removed
    ''' next, then the node, then the remaining nodes are restacked.
    ''' </summary>
    Public Sub RemoveChildTableEntity(ByVal Key As String)
        Dim ChildEntity = ChildTables.Where(Function(x) x.Key = Key).FirstOrDefault
        For Each Item In ChildEntity.NavigationProperties
            If Item.IsChecked Then
                Item.IsChecked = False
            End If
        Next
        Dim Removals = Me.DatabaseSchemaViewModel.Associations.Where(Function(x) x.End2Name = ChildEntity.Key).ToList
        For Each Item In Removals
            Me.DatabaseSchemaViewModel.Associations.Remove(Item)
        Next
        Me.DatabaseSchemaViewModel.Types.Remove(ChildEntity)

        ReloadOffsets()
    End Sub

    ''' <summary>
    ''' Restacks a set of nodes top to bottom with no gaps, each placed at the running total of the
    ''' heights before it. On the root, the set is its own children, placed one NodeXOffset to its
    ''' right and starting at y 0. On any other node, the set is its siblings, placed at this node's
    ''' x and starting at the parent's y. For example, siblings of heights 60 and 188 under a parent
    ''' at y 100 land at y 100 and 160.
    ''' </summary>
    Public Sub ReloadOffsets()
        Dim CY As Integer = 0
        Dim L = ChildTables
        Dim X As Double = Me.Position.x + DatabaseSchemaConstants.NodeXOffset
        Dim OffsetY As Integer = 0

        If Not ParentTableEntity Is Nothing Then
            L = ParentTableEntity.ChildTables
            X = Me.Position.x
            OffsetY = CInt(ParentTableEntity.Position.y)
        End If
        For Each Child In L
            Dim ColPoint = New NodePoint(X, OffsetY + CY)
            Child.Position = ColPoint
            CY += Child.DisplayHeight
        Next
    End Sub


    Private m_IsExpandedCol As Boolean
    ''' <summary>
    ''' Opens or closes the column section, which changes DisplayHeight and so the stacking of
    ''' nearby nodes.
    ''' </summary>
    Public Property IsExpandedCol As Boolean
        Get
            Return Me.m_IsExpandedCol
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_IsExpandedCol, value) Then
                RaisePropertyChanged("IsExpandedCol")
                RaisePropertyChanged("DisplayHeight")
                ReloadOffsets()
            End If
        End Set
    End Property

    Private m_IsExpandedExp As Boolean
    ''' <summary>
    ''' Opens or closes the navigation section, with the same effect on height and stacking as
    ''' IsExpandedCol.
    ''' </summary>
    Public Property IsExpandedExp As Boolean
        Get
            Return Me.m_IsExpandedExp
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_IsExpandedExp, value) Then
                RaisePropertyChanged("IsExpandedExp")
                RaisePropertyChanged("DisplayHeight")
                ReloadOffsets()
            End If
        End Set
    End Property
End Class

''' <summary>
''' A named anchor on a node's box, with a position relative to that box.
''' </summary>
Public Class EntityPoint
    Inherits BaseViewModel

    Private m_Name As String
    Public Property Name As String
        Get
            Return Me.m_Name
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_Name, value) Then
                RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    Private m_Position As NodePoint
    Public Property Position As NodePoint
        Get
            Return Me.m_Position
        End Get
        Set(value As NodePoint)
            If Me.ChangePropertyValue(Me.m_Position, value) Then
                RaisePropertyChanged("Position")
            End If
        End Set
    End Property
End Class

''' <summary>
''' One table column shown in a node, with key flags, a .NET type and a check state.
''' </summary>
Public Class ColumnProperty
    Inherits BaseViewModel

    Private m_Name As String
    Public Property Name As String
        Get
            Return Me.m_Name
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_Name, value) Then
                RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    Private m_PK As Boolean
    Public Property PK As Boolean
        Get
            Return Me.m_PK
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_PK, value) Then
                RaisePropertyChanged("PK")
            End If
        End Set
    End Property

    Private m_FK As Boolean
    Public Property FK As Boolean
        Get
            Return Me.m_FK
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_FK, value) Then
                RaisePropertyChanged("FK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so a column is shown unless it is a key or marked not required. The setter also
    ''' notifies Visible because Visible depends on this value.
    ''' </summary>
    Private m_Required As Boolean = True
    Public Property Required As Boolean
        Get
            Return Me.m_Required
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_Required, value) Then
                RaisePropertyChanged("Required")
                RaisePropertyChanged("Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shown only when the column is neither a primary nor a foreign key and is still required.
    ''' </summary>
    Public ReadOnly Property Visible As Boolean
        Get
            If Not Me.PK And Not Me.FK And Me.Required Then Return True
            Return False
        End Get
    End Property

    Private m_Type As Type
    Public Property Type As Type
        Get
            Return Me.m_Type
        End Get
        Set(value As Type)
            If Me.ChangePropertyValue(Me.m_Type, value) Then
                RaisePropertyChanged("Type")
            End If
        End Set
    End Property

    Private m_IsChecked As Boolean
    Public Property IsChecked As Boolean
        Get
            Return Me.m_IsChecked
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_IsChecked, value) Then
                RaisePropertyChanged("IsChecked")
            End If
        End Set
    End Property
End Class

''' <summary>
''' A relationship from a node's table to a child table. Checking it loads the child table as a
''' node, and unchecking it removes that node.
''' </summary>
Public Class NavigationProperty
    Inherits BaseViewModel

    Private m_Name As String
    Public Property Name As String
        Get
            Return Me.m_Name
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_Name, value) Then
                RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    Private m_Association As String
    Public Property Association As String
        Get
            Return Me.m_Association
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_Association, value) Then
                RaisePropertyChanged("Association")
            End If
        End Set
    End Property

    Private m_FromRole As String
    Public Property FromRole As String
        Get
            Return Me.m_FromRole
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_FromRole, value) Then
                RaisePropertyChanged("FromRole")
            End If
        End Set
    End Property

    Private m_ToRole As String
    Public Property ToRole As String
        Get
            Return Me.m_ToRole
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_ToRole, value) Then
                RaisePropertyChanged("ToRole")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The defaults match the "Right" and "Left" anchor names that LoadTableEntity gives every
    ''' node.
    ''' </summary>
    Private m_PointFromName As String = "Right"
    Public Property PointFromName As String
        Get
            Return Me.m_PointFromName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_PointFromName, value) Then
                RaisePropertyChanged("PointFromName")
            End If
        End Set
    End Property

    Private m_PointToName As String = "Left"
    Public Property PointToName As String
        Get
            Return Me.m_PointToName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_PointToName, value) Then
                RaisePropertyChanged("PointToName")
            End If
        End Set
    End Property

    Private m_IsChecked As Boolean
    Public Property IsChecked As Boolean
        Get
            Return Me.m_IsChecked
        End Get
        Set(value As Boolean)
            ' The child key is FromRole, ToRole and ParentColumnName joined by underscores, for
            ' example "tblA_tblB_ColId". Loading and removing build the same key, so unchecking
            ' finds exactly the node that checking created, and two relationships to the same
            ' table through different columns get separate nodes.
            If Me.ChangePropertyValue(Me.m_IsChecked, value) Then
                RaisePropertyChanged("IsChecked")
                If value Then
                    Me.ParentTableEntity.LoadChildTableEntity(Me.FromRole & "_" & Me.ToRole & "_" & Me.ParentColumnName, Me.Name, Me.ToRole)
                Else
                    Me.ParentTableEntity.RemoveChildTableEntity(Me.FromRole & "_" & Me.ToRole & "_" & Me.ParentColumnName)
                End If
            End If
        End Set
    End Property

    Private m_ParentTableEntity As TableEntity
    Public Property ParentTableEntity As TableEntity
        Get
            Return Me.m_ParentTableEntity
        End Get
        Set(value As TableEntity)
            If Me.ChangePropertyValue(Me.m_ParentTableEntity, value) Then
                RaisePropertyChanged("ParentTableEntity")
            End If
        End Set
    End Property

    Private m_Required As Boolean = True
    Public Property Required As Boolean
        Get
            Return Me.m_Required
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_Required, value) Then
                RaisePropertyChanged("Required")
                RaisePropertyChanged("Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows Required alone; unlike ColumnProperty, key flags play no part.
    ''' </summary>
    Public ReadOnly Property Visible As Boolean
        Get
            If Me.Required Then Return True
            Return False
        End Get
    End Property

    Private m_ParentColumnName As String
    Public Property ParentColumnName As String
        Get
            Return Me.m_ParentColumnName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_ParentColumnName, value) Then
                RaisePropertyChanged("ParentColumnName")
            End If
        End Set
    End Property

    Private m_ChildColumnName As String
    Public Property ChildColumnName As String
        Get
            Return Me.m_ChildColumnName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_ChildColumnName, value) Then
                RaisePropertyChanged("ChildColumnName")
            End If
        End Set
    End Property
End Class

''' <summary>
''' A pair of coordinates. It holds either a node's absolute position or an anchor's position
''' relative to its node's box, with both values between 0 and 1.
''' </summary>
Public Class NodePoint
    Inherits BaseViewModel

    Private m_x As Double
    Public Property x As Double
        Get
            Return Me.m_x
        End Get
        Set(value As Double)
            If Me.ChangePropertyValue(Me.m_x, value) Then
                RaisePropertyChanged("x")
            End If
        End Set
    End Property

    Private m_y As Double
    Public Property y As Double
        Get
            Return Me.m_y
        End Get
        Set(value As Double)
            If Me.ChangePropertyValue(Me.m_y, value) Then
                RaisePropertyChanged("y")
            End If
        End Set
    End Property

    Public Sub New(ByVal x As Double, ByVal y As Double)
        Me.x = x
        Me.y = y
    End Sub
End Class
