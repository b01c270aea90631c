' Fills Infragistics drop-down and combo controls with lookup lists and sets up their columns.
' Most lookups open a business-rule object with ConnectionKey, pass the shared IncludeArchive
' setting, copy the rows into a BindingList and rebind the control. The teaching-group, decision
' and forward-planning lists are built in memory instead. Every lookup first calls AddValidation,
' so when the control is an UltraCombo it shares one ItemNotInList handler and one Resize handler
' with every other combo filled here. After binding, each lookup hides columns and sets widths,
' some by name and some by position.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject

Partial Public Class ComboLookup
    Inherits Tortenix.CoreV4.ComboLookupBase


#Region " Bank Holidays "

    ''' <summary>
    ''' IncludeNone is passed straight to the business-rule query beside IncludeArchive, so whether
    ''' a none row appears is decided there and not in this method.
    ''' </summary>
    Public Shared Sub LookupLeaveReason(ByVal cbx As UltraDropDownBase, Optional ByVal IncludeNone As Boolean = False)
        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoLeaveReasonLookup)
        Using _B As New BR.LeaveReason(ConnectionKey)
            ' The Using block disposes the business-rule object once the rows are copied into the
            ' BindingList, so the control binds only to that in-memory list.
            _BR = New BindingList(Of dtoLeaveReasonLookup)(_B.LeaveReasonLookup(IncludeArchive, IncludeNone))
        End Using

        With cbx
            ' The old source and both member names are cleared before the new source is set, so
            ' names left by an earlier lookup on the same control are not applied while the new
            ' list is attached.
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR

            .DisplayMember = "LeaveReasonDsc"
            .ValueMember = "id"

            .DataBind()
            ' SetText runs after DataBind here, and the column layout is adjusted only after that.
            SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            ' Column 1 is widened to at least 150 pixels and otherwise follows the control, so a
            ' 120-pixel combo gets a 150-pixel column and a 220-pixel combo gets 220.
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            ' Archive is hidden by name, so the leave-reason row type must expose a property with
            ' that name or this line fails.
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True

        End With
    End Sub

    ''' <summary>
    ''' Follows the same clear, bind and layout steps as the leave-reason lookup, with no none row
    ''' option.
    ''' </summary>
    Public Shared Sub LookupRegisterKey(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoRegisterKeyLookup)
        Using _B As New BR.RegisterKey(ConnectionKey)
            _BR = New BindingList(Of dtoRegisterKeyLookup)(_B.RegisterKeyLookup(IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR

            .DisplayMember = "RegisterKeyDsc"
            .ValueMember = "id"

            .DataBind()
            SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)

            ' These four columns are hidden by name, so the register-key rows must expose each of
            ' them, leaving only the description visible beside the hidden column 0.
            .DisplayLayout.Bands(0).Columns("RegisterKeyChar").Hidden = True
            .DisplayLayout.Bands(0).Columns("Present").Hidden = True
            .DisplayLayout.Bands(0).Columns("Colour").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True

        End With
    End Sub

    ''' <summary>
    ''' Callers that pass no flag get includeDefault set to True.
    ''' </summary>
    Public Shared Sub LookupTaskResult(ByVal cbx As UltraDropDownBase)
        LookupTaskResult(cbx, True)
    End Sub
    ''' <summary>
    ''' includeDefault goes to the business-rule query, which decides whether a default row is in
    ''' the list.
    ''' </summary>
    Public Shared Sub LookupTaskResult(ByVal cbx As UltraDropDownBase, ByVal includeDefault As Boolean)
        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoTaskResultLookup)
        Using _B As New BR.TaskResult(ConnectionKey)
            _BR = New BindingList(Of dtoTaskResultLookup)(_B.TaskResultLookup(IncludeArchive, includeDefault))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR

            ' Unlike the other lookups, this one changes the column layout right after DataSource
            ' is set and before the members are named and DataBind runs.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True

            .DisplayMember = "TaskResultDsc"
            .ValueMember = "id"

            .DataBind()
            SetText(cbx, False)

        End With
    End Sub
    ''' <summary>
    ''' The teaching groups are built as a local DataTable and not read through a business-rule
    ''' object, so IncludeArchive has no effect here.
    ''' </summary>
    Public Shared Sub LookupTeachingGroup(ByVal cbx As UltraDropDownBase)

        AddValidation(cbx)

        Dim _DT As New DataTable

        ' The id column holds Char, so the bound value is a single character and not a number or
        ' Guid.
        _DT.Columns.Add("id", GetType(Char))
        _DT.Columns.Add("TeachingGroupDSc", GetType(String))

        ' The none row uses a dash as its id and comes first, ahead of the 26 lettered groups,
        ' which gives 27 rows in all.
        _DT.Rows.Add(New Object() {"-", "(None)"})

        _DT.Rows.Add(New Object() {"A", "Group A"})
        _DT.Rows.Add(New Object() {"B", "Group B"})
        _DT.Rows.Add(New Object() {"C", "Group C"})
        _DT.Rows.Add(New Object() {"D", "Group D"})
        _DT.Rows.Add(New Object() {"E", "Group E"})
        _DT.Rows.Add(New Object() {"F", "Group F"})
        _DT.Rows.Add(New Object() {"G", "Group G"})
        _DT.Rows.Add(New Object() {"H", "Group H"})
        _DT.Rows.Add(New Object() {"I", "Group I"})
        _DT.Rows.Add(New Object() {"J", "Group J"})
        _DT.Rows.Add(New Object() {"K", "Group K"})

        _DT.Rows.Add(New Object() {"L", "Group L"})
        _DT.Rows.Add(New Object() {"M", "Group M"})
        _DT.Rows.Add(New Object() {"N", "Group N"})

        _DT.Rows.Add(New Object() {"O", "Group O"})
        _DT.Rows.Add(New Object() {"P", "Group P"})
        _DT.Rows.Add(New Object() {"Q", "Group Q"})

        _DT.Rows.Add(New Object() {"R", "Group R"})
        _DT.Rows.Add(New Object() {"S", "Group S"})
        _DT.Rows.Add(New Object() {"T", "Group T"})


        _DT.Rows.Add(New Object() {"U", "Group U"})
        _DT.Rows.Add(New Object() {"V", "Group V"})
        _DT.Rows.Add(New Object() {"W", "Group W"})

        _DT.Rows.Add(New Object() {"X", "Group X"})
        _DT.Rows.Add(New Object() {"Y", "Group Y"})
        _DT.Rows.Add(New Object() {"Z", "Group Z"})


        With cbx
            .DataSource = Nothing
            .DataSource = _DT
            .DisplayMember = "TeachingGroupDsc"
            .ValueMember = "id"
            .DataBind()
            ' Column 0 is the Char id, so only the group text stays visible; no width or SetText
            ' step is applied here.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Handlers are attached only to UltraCombo. LimitToList is read at the time of this call, so
    ''' setting it after the lookup attaches no ItemNotInList handler. Each handler is removed before
    ''' it is added, so a repeated lookup on the same combo still leaves one of each attached.
    ''' </summary>
    Private Shared Sub AddValidation(ByVal cbx As UltraDropDownBase)
        If TypeOf cbx Is UltraCombo Then
            If CType(cbx, UltraCombo).LimitToList Then
                RemoveHandler CType(cbx, UltraCombo).ItemNotInList, AddressOf cbx_ItemNotInList
                AddHandler CType(cbx, UltraCombo).ItemNotInList, AddressOf cbx_ItemNotInList
            End If
            ' Resize is wired whatever LimitToList is, so every UltraCombo filled here keeps its
            ' display column sized to its width.
            RemoveHandler CType(cbx, UltraCombo).Resize, AddressOf cbx_Resize
            AddHandler CType(cbx, UltraCombo).Resize, AddressOf cbx_Resize
        End If
    End Sub
    ''' <summary>
    ''' Runs when a LimitToList combo loses focus holding text that matches no item: it reports the
    ''' text, flags the owning record card and keeps focus in the combo.
    ''' </summary>
    Private Shared Sub cbx_ItemNotInList(sender As Object, e As ValidationErrorEventArgs)
        Dim _Parent = sender
        Dim _name As String = ""
        If _Parent IsNot Nothing Then
            If TypeOf (_Parent) Is UltraCombo Then
                Dim _cbx As UltraCombo = CType(_Parent, UltraCombo)
                _name = _cbx.Name
            End If
        End If
        ' The name stays empty if the sender is not an UltraCombo, so the message then shows only
        ' the rejected text.
        ShowErrorMessage("Please Select an item from the list - " & _name & " - " & e.InvalidText, "Select Value")

        ' Climbs the parent chain from the combo until it reaches a frmRecordCardBase or runs out
        ' of parents; only the first such ancestor gets CancelUpdate set.
        While _Parent IsNot Nothing
            ' _Parent is typed as Object, so Parent is resolved at run time on whatever object the
            ' chain holds.
            _Parent = _Parent.Parent
            If TypeOf _Parent Is frmRecordCardBase Then
                Dim _form As frmRecordCardBase = CType(_Parent, frmRecordCardBase)
                _form.CancelUpdate = True
                Exit While
            End If
        End While
        ' Asks the combo to keep focus, so the user stays on the field until valid text is chosen.
        e.RetainFocus = True
    End Sub

    ''' <summary>
    ''' Sizes the display column to the combo's full width on each resize, with no 150-pixel floor,
    ''' so a combo resized to 100 pixels gets a 100-pixel column.
    ''' </summary>
    Private Shared Sub cbx_Resize(sender As Object, e As EventArgs)
        Try
            Dim _cbx As UltraCombo = CType(sender, UltraCombo)
            ' The check skips combos whose display member is not a column in band 0. Any other
            ' failure, such as a sender that is not an UltraCombo, is caught and ignored, so
            ' resizing never raises an error.
            If _cbx.DisplayLayout.Bands(0).Columns.Exists(_cbx.DisplayMember) Then
                _cbx.DisplayLayout.Bands(0).Columns(_cbx.DisplayMember).Width = _cbx.Width
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Committee "


    ''' <summary>
    ''' Here SetText runs before DataBind, unlike the leave-reason and register-key lookups.
    ''' </summary>
    Public Shared Sub LookupCommittee(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoCommitteeLookup)
        Using _B As New BR.Committee(ConnectionKey)
            _BR = New BindingList(Of dtoCommitteeLookup)(_B.CommitteeLookup(IncludeArchive))
        End Using
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR
            .DisplayMember = "CommitteeDsc"
            .ValueMember = "id"
            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    Public Shared Sub LookupCommitteeMemberType(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoCommitteeMemberTypeLookup)
        ' Member types come from the same Committee business-rule object as committees, through a
        ' separate query.
        Using _B As New BR.Committee(ConnectionKey)
            _BR = New BindingList(Of dtoCommitteeMemberTypeLookup)(_B.CommitteeMemberTypeLookup(IncludeArchive))
        End Using
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR
            .DisplayMember = "CommitteeMemberTypeDsc"
            .ValueMember = "id"
            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub


#End Region

    ''' <summary>
    ''' Fills the combo with a fixed in-memory list of decisions and not with a database query, so
    ''' IncludeArchive and ConnectionKey play no part.
    ''' </summary>
    Public Shared Sub LookupDecision(ByVal cbx As UltraDropDownBase)

        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoDecisionLookup)
        ' Each row gets Guid.NewGuid, so the same title has a different id on every call, and a
        ' value saved from one call will not match a row from the next.
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet Member Helen Marsh", .ImplementationDate = New Date(2011, 05, 10), .Key = True, .Status = "PENDING", .Title = "Approval to amend the Capital Programme for Equal Pay costs in 2010/11 Details", .Value = 300000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Mayor Alan Perry", .ImplementationDate = New Date(2013, 09, 26), .Key = True, .Status = "DECISION TAKEN", .Title = "Millbrook Valley LC Equipment Loan Details", .Value = 500000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet Member Tom Fenwick", .ImplementationDate = New Date(2014, 01, 07), .Key = False, .Status = "PENDING", .Title = "Proposed Lease of Ashcombe Field Study Centre, Ashcombe Details", .Value = 40000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 02, 19), .Key = False, .Status = "DECISION TAKEN", .Title = "Risk Management Framework Details", .Value = 30000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet Member Neil Carter", .ImplementationDate = New Date(2014, 03, 26), .Key = True, .Status = "DECISION TAKEN", .Title = "Management Agreement between Riverside Homes and the Council Details", .Value = 250000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 06, 17), .Key = True, .Status = "DECISION TAKEN", .Title = "To approve the contract with the Northfield Children's Services Trust for the Delivery of Social Care Details", .Value = 400000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Mayor Alan Perry", .ImplementationDate = New Date(2014, 06, 18), .Key = False, .Status = "PENDING", .Title = "Executive Appointments to Outside Bodies 2014/15 Details", .Value = 25000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 09, 03), .Key = False, .Status = "DECISION TAKEN", .Title = "Riverside Homes Performance Report 2014/15 Quarter 1 Details", .Value = 50000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 10, 16), .Key = False, .Status = "DECISION TAKEN", .Title = "Treasury Management Annual Report 16/10/13 Details", .Value = 25000, .Archive = False})

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR
            .DisplayMember = "Title"
            .ValueMember = "id"
            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Builds the same fixed decision rows as LookupDecision, with fresh Guids on each call, and
    ''' differs only in the width of column 1.
    ''' </summary>
    Public Shared Sub LookupForwardPlanning(ByVal cbx As UltraDropDownBase)

        AddValidation(cbx)
        Dim _BR As New BindingList(Of dtoDecisionLookup)
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet Member Helen Marsh", .ImplementationDate = New Date(2011, 05, 10), .Key = True, .Status = "PENDING", .Title = "Approval to amend the Capital Programme for Equal Pay costs in 2010/11 Details", .Value = 300000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Mayor Alan Perry", .ImplementationDate = New Date(2013, 09, 26), .Key = True, .Status = "DECISION TAKEN", .Title = "Millbrook Valley LC Equipment Loan Details", .Value = 500000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet Member Tom Fenwick", .ImplementationDate = New Date(2014, 01, 07), .Key = False, .Status = "PENDING", .Title = "Proposed Lease of Ashcombe Field Study Centre, Ashcombe Details", .Value = 40000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 02, 19), .Key = False, .Status = "DECISION TAKEN", .Title = "Risk Management Framework Details", .Value = 30000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet Member Neil Carter", .ImplementationDate = New Date(2014, 03, 26), .Key = True, .Status = "DECISION TAKEN", .Title = "Management Agreement between Riverside Homes and the Council Details", .Value = 250000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 06, 17), .Key = True, .Status = "DECISION TAKEN", .Title = "To approve the contract with the Northfield Children's Services Trust for the Delivery of Social Care Details", .Value = 400000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Mayor Alan Perry", .ImplementationDate = New Date(2014, 06, 18), .Key = False, .Status = "PENDING", .Title = "Executive Appointments to Outside Bodies 2014/15 Details", .Value = 25000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 09, 03), .Key = False, .Status = "DECISION TAKEN", .Title = "Riverside Homes Performance Report 2014/15 Quarter 1 Details", .Value = 50000, .Archive = False})
        _BR.Add(New dtoDecisionLookup() With {.ID = Guid.NewGuid, .DecisionMaker = "Cabinet", .ImplementationDate = New Date(2014, 10, 16), .Key = False, .Status = "DECISION TAKEN", .Title = "Treasury Management Annual Report 16/10/13 Details", .Value = 25000, .Archive = False})

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = _BR
            .DisplayMember = "Title"
            .ValueMember = "id"
            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            ' A fixed 400-pixel width replaces the 150-pixel minimum rule, but an attached Resize
            ' handler later resets the Title column to the combo's width.
            .DisplayLayout.Bands(0).Columns(1).Width = 400
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
End Class
''' <summary>
''' Row type for the decision and forward-planning lookups. Those lookups hide column 0 and size
''' column 1 by index, so the order in which these properties are exposed decides which columns that
''' affects.
''' </summary>
Public Class dtoDecisionLookup
    ''' <summary>
    ''' The lookups name "id" as the value member and "Title" as the display member, and hide
    ''' Archive by name, so renaming these properties breaks those bindings.
    ''' </summary>
    Public Property ID() As Guid

    Public Property Title() As String

    Public Property DecisionMaker() As String

    Public Property ImplementationDate() As Date

    Public Property Value() As Decimal

    Public Property Key() As Boolean

    Public Property Status() As String

    Public Property Archive() As Boolean


End Class
