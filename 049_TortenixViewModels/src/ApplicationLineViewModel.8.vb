' Exposes a block of application-line fields to the UI as groups of properties, each group
' wrapping the same-named member of ItemModel. A value property reads from ItemModel (or returns a
' fixed value in design mode). It writes through ChangePropertyValue, then flags ItemModel, the
' parent collection while Attached, and this view model as modified, and reports the old value
' through PropertyModified. Companion _Label, _ToolTip and _Visible properties first ask the base
' class for user-level overrides and fall back to built-in text and rules. _IsChecked and
' _Formatted properties derive checkbox state and display text from the value property, so their
' notifications follow its writes.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Disability7"
    ''' <summary>
    ''' The VSEditor attribute ties the property to the Disability7 column of tblApplicationLine;
    ''' each value property in this file carries one naming its own column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability7")>
    Public Property Disability7 As System.Nullable(Of System.Guid)
        Get
            ' Design mode is tested before anything else, so a designer surface gets a value
            ' without ItemModel being read at all.
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no ItemModel the getter yields Nothing, an empty Guid?, so a binding sees no
            ' value rather than an error.
            If Not ItemModel Is Nothing Then
                ' Both branches hand back the model's nullable unchanged: a stored Guid passes
                ' through, an empty one comes back as Nothing.
                If ItemModel.Disability7.HasValue Then
                    Return ItemModel.Disability7
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' The pre-edit value is captured before ChangePropertyValue is given the model field,
            ' so PropertyModified at the end still receives the value from before the write.
            Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.Disability7
            ' PropertyChanged for Disability7 is raised only when ChangePropertyValue returns
            ' True; when it returns False no notification goes out, yet the modified flags below
            ' are still set.
            If MyBase.ChangePropertyValue(ItemModel.Disability7, value, "Disability7") Then
                MyBase.RaisePropertyChanged("Disability7")
            End If
            ' These steps run whatever ChangePropertyValue returned, so even assigning an equal
            ' value marks the model, the owning collection (only while Attached) and this view
            ' model as modified.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            ' PropertyModified receives the field name and the captured old value, and it is
            ' called after all three modified flags have been set.
            MyBase.PropertyModified("Disability7", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability7_Label As String
        Get
            Dim mDefault As String = ""
            ' When UserGetLabelDsc returns True, mDefault is returned as it stands after the call;
            ' otherwise GetTextString looks up the key Disability7 with "Disability 7" as its
            ' fallback text.
            If Not MyBase.UserGetLabelDsc("Disability7", mDefault) Then
                Return EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            Else
                Return mDefault
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checkbox state derived from the nullable: checked exactly when Disability7 holds a Guid,
    ''' unchecked when it is Nothing or ItemModel is missing.
    ''' </summary>
    Public Property Disability7_IsChecked As Boolean
        Get
            Return Disability7.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            ' Reading through the Disability7 getter rather than ItemModel means a missing
            ' ItemModel counts as unchecked here, and design mode counts as checked.
            Dim existingValue As System.Nullable(Of System.Guid) = Disability7
            oldValue = existingValue.HasValue
            If Not value Then
                existingValue = Nothing
                Disability7 = existingValue
            Else
                existingValue = Nothing
                Disability7 = existingValue
            End If
            ' Both names are announced after the write because Disability7_Visible depends, under
            ' VisIfEntered, on whether Disability7 has a value.
            MyBase.RaisePropertyChanged("Disability7_IsChecked")
            MyBase.RaisePropertyChanged("Disability7_Visible")
            ' The pre-write HasValue state is reported under the _IsChecked name, in addition to
            ' the entry the Disability7 setter has already reported for the value itself.
            MyBase.PropertyModified("Disability7_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability7_Visible As Boolean
        Get
            ' The user-code visibility setting decides the result; any enum value not listed below
            ' falls to Case Else and hides the field.
            Select Case MyBase.UserCodeCheckVisibility("Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    ' VisIfEntered filters only in entry mode: there the field shows only when
                    ' Disability7 holds a Guid, and in any other view mode it is shown.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If Disability7.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Disability7_ToolTip As String
        Get
            ' A user tooltip override wins; when it is empty the fixed prompt is returned, and
            ' since VB's = treats Nothing as equal to "", a Nothing override falls back too.
            Dim mDefault As String = MyBase.UserDefinedToolTip("Disability7")
            If mDefault = "" Then
                Return "Enter Disability7"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " Disability8"
    ''' <summary>
    ''' Same wiring as Disability7 but against the Disability8 column: reads pass the model's
    ''' nullable through, writes flag model, collection and view model whether or not the value
    ''' changed.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability8")>
    Public Property Disability8 As System.Nullable(Of System.Guid)
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing ItemModel reads as Nothing, which also makes Disability8_IsChecked False
            ' and hides the field under VisIfEntered in entry mode.
            If Not ItemModel Is Nothing Then
                If ItemModel.Disability8.HasValue Then
                    Return ItemModel.Disability8
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.Disability8
            If MyBase.ChangePropertyValue(ItemModel.Disability8, value, "Disability8") Then
                MyBase.RaisePropertyChanged("Disability8")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("Disability8", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability8_Label As String
        Get
            Dim mDefault As String = ""
            ' Label lookup order matches the other fields: user description first, then the text
            ' resource keyed Disability8 with "Disability 8" as the default.
            If Not MyBase.UserGetLabelDsc("Disability8", mDefault) Then
                Return EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            Else
                Return mDefault
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checked exactly when Disability8 holds a Guid; the setter writes through the Disability8
    ''' property, so the value setter's modified flags and notifications apply as well.
    ''' </summary>
    Public Property Disability8_IsChecked As Boolean
        Get
            Return Disability8.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            Dim existingValue As System.Nullable(Of System.Guid) = Disability8
            oldValue = existingValue.HasValue
            If Not value Then
                existingValue = Nothing
                Disability8 = existingValue
            Else
                existingValue = Nothing
                Disability8 = existingValue
            End If
            ' Disability8_Visible is re-announced with the check state because its VisIfEntered
            ' branch reads Disability8.HasValue.
            MyBase.RaisePropertyChanged("Disability8_IsChecked")
            MyBase.RaisePropertyChanged("Disability8_Visible")
            MyBase.PropertyModified("Disability8_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability8_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    ' In entry mode a Disability8 without a value is hidden; outside entry mode
                    ' VisIfEntered shows it regardless.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If Disability8.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Disability8_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("Disability8")
            ' An empty or Nothing user tooltip gives "Enter Disability8".
            If mDefault = "" Then
                Return "Enter Disability8"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " SchoolYearOffset"
    ''' <summary>
    ''' Integer column, so there is no empty state distinct from 0 and no check-state companion in
    ''' this region.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "SchoolYearOffset")>
    Public Property SchoolYearOffset As Integer
        Get
            If isDesignMode Then
                Return 1
            End If
            If Not ItemModel Is Nothing Then
                ' When ItemModel is missing, Return Nothing from an Integer property yields 0, so
                ' callers see an offset of 0.
                Return ItemModel.SchoolYearOffset
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            ' The old Integer is captured before the write for PropertyModified; an Integer copy
            ' is independent of the model field.
            Dim oldValue As Integer = ItemModel.SchoolYearOffset
            If MyBase.ChangePropertyValue(ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then
                MyBase.RaisePropertyChanged("SchoolYearOffset")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("SchoolYearOffset", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim mDefault As String = ""
            ' The fallback label splits the name into words: "School Year Offset".
            If Not MyBase.UserGetLabelDsc("SchoolYearOffset", mDefault) Then
                Return EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            Else
                Return mDefault
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' SchoolYearOffset = Nothing compares against 0, the Integer default, so
                        ' in entry mode an offset of 0 counts as not entered and is hidden, while
                        ' 1 or -1 shows.
                        If SchoolYearOffset = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("SchoolYearOffset")
            ' An empty or Nothing user tooltip gives "Enter SchoolYearOffset".
            If mDefault = "" Then
                Return "Enter SchoolYearOffset"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " BeenInCare"
    ''' <summary>
    ''' MaxLength:=1 in the attribute describes the column width; the setter here performs no length
    ''' check of its own.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "BeenInCare", MaxLength:=1)>
    Public Property BeenInCare As String
        Get
            If isDesignMode Then
                Return "(BeenInCare Value)"
            End If
            If Not ItemModel Is Nothing Then
                ' The model string is returned as is, so it may be Nothing or "" and callers must
                ' handle both.
                Return ItemModel.BeenInCare
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: the model keeps its value, no notification is
            ' raised and no modified flag is set, so clearing the field takes an empty string
            ' instead.
            If Not value Is Nothing Then
                Dim oldValue As String = ItemModel.BeenInCare
                ' A non-null value, including "", goes through ChangePropertyValue, and the flags
                ' below follow as for the other fields.
                If MyBase.ChangePropertyValue(ItemModel.BeenInCare, value, "BeenInCare") Then
                    MyBase.RaisePropertyChanged("BeenInCare")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("BeenInCare", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BeenInCare_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("BeenInCare", mDefault) Then
                Return EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            Else
                Return mDefault
            End If
        End Get
    End Property
    Public ReadOnly Property BeenInCare_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' BeenInCare = "" is also True when the value is Nothing, because VB
                        ' string comparison treats Nothing as empty, so either state hides the
                        ' field in entry mode.
                        If BeenInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property BeenInCare_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("BeenInCare")
            If mDefault = "" Then
                Return "Enter BeenInCare"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " TimeInCare"
    ''' <summary>
    ''' MaxLength:=50 is carried on the attribute only; the setter below stores whatever non-null
    ''' string it is given.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "TimeInCare", MaxLength:=50)>
    Public Property TimeInCare As String
        Get
            If isDesignMode Then
                Return "(TimeInCare Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.TimeInCare
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with BeenInCare, a Nothing assignment leaves TimeInCare and every modified flag
            ' untouched.
            If Not value Is Nothing Then
                Dim oldValue As String = ItemModel.TimeInCare
                If MyBase.ChangePropertyValue(ItemModel.TimeInCare, value, "TimeInCare") Then
                    MyBase.RaisePropertyChanged("TimeInCare")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Only reached for non-null input, so PropertyModified never records an edit that
                ' tried to set Nothing.
                MyBase.PropertyModified("TimeInCare", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TimeInCare_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("TimeInCare", mDefault) Then
                Return EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            Else
                Return mDefault
            End If
        End Get
    End Property
    Public ReadOnly Property TimeInCare_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' Nothing and "" both count as not entered here, so in entry mode either
                        ' hides the field.
                        If TimeInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TimeInCare_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("TimeInCare")
            If mDefault = "" Then
                Return "Enter TimeInCare"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " YoungCarer"
    ''' <summary>
    ''' Boolean column: writes always carry True or False, so unlike the nullable fields there is no
    ''' empty state.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "YoungCarer")>
    Public Property YoungCarer As Boolean
        Get
            If isDesignMode Then
                Return False
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.YoungCarer
            Else
                ' Return Nothing from a Boolean property yields False, so a missing ItemModel
                ' reads as False.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ItemModel.YoungCarer
            ' PropertyChanged for YoungCarer follows ChangePropertyValue's result, while the
            ' modified flags below are set on every assignment.
            If MyBase.ChangePropertyValue(ItemModel.YoungCarer, value, "YoungCarer") Then
                MyBase.RaisePropertyChanged("YoungCarer")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("YoungCarer", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property YoungCarer_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("YoungCarer", mDefault) Then
                Return EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            Else
                Return mDefault
            End If
        End Get
    End Property
    Public ReadOnly Property YoungCarer_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    ' For this Boolean field VisIfEntered yields True in entry mode and in every
                    ' other mode alike, so only Hidden or an unlisted setting hides it.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YoungCarer_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("YoungCarer")
            If mDefault = "" Then
                Return "Enter YoungCarer"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " NationalityCode"
    ''' <summary>
    ''' MaxLength:=3 sits on the attribute; the setter does not truncate or reject longer strings.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "NationalityCode", MaxLength:=3)>
    Public Property NationalityCode As String
        Get
            If isDesignMode Then
                Return "(NationalityCode Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.NationalityCode
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is dropped without marking anything modified, matching the
            ' other string fields.
            If Not value Is Nothing Then
                Dim oldValue As String = ItemModel.NationalityCode
                If MyBase.ChangePropertyValue(ItemModel.NationalityCode, value, "NationalityCode") Then
                    MyBase.RaisePropertyChanged("NationalityCode")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("NationalityCode", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("NationalityCode", mDefault) Then
                Return EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            Else
                Return mDefault
            End If
        End Get
    End Property
    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' Under VisIfEntered in entry mode, a NationalityCode of Nothing or ""
                        ' hides the field.
                        If NationalityCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property NationalityCode_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("NationalityCode")
            If mDefault = "" Then
                Return "Enter NationalityCode"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " EthnicGroup"
    ''' <summary>
    ''' Nullable Guid column wired like Disability7 and Disability8.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "EthnicGroup")>
    Public Property EthnicGroup As System.Nullable(Of System.Guid)
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Without an ItemModel the getter returns Nothing, so EthnicGroup_IsChecked reads
            ' False.
            If Not ItemModel Is Nothing Then
                If ItemModel.EthnicGroup.HasValue Then
                    Return ItemModel.EthnicGroup
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.EthnicGroup
            ' ChangePropertyValue receives the model field with the new Guid?, and only a True
            ' result raises PropertyChanged for EthnicGroup.
            If MyBase.ChangePropertyValue(ItemModel.EthnicGroup, value, "EthnicGroup") Then
                MyBase.RaisePropertyChanged("EthnicGroup")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("EthnicGroup", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property EthnicGroup_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("EthnicGroup", mDefault) Then
                Return EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            Else
                Return mDefault
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checked exactly when EthnicGroup holds a Guid; the setter assigns through the EthnicGroup
    ''' property, so its modified flags apply.
    ''' </summary>
    Public Property EthnicGroup_IsChecked As Boolean
        Get
            Return EthnicGroup.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            Dim existingValue As System.Nullable(Of System.Guid) = EthnicGroup
            oldValue = existingValue.HasValue
            If Not value Then
                existingValue = Nothing
                EthnicGroup = existingValue
            Else
                existingValue = Nothing
                EthnicGroup = existingValue
            End If
            ' EthnicGroup_Visible is re-announced because its VisIfEntered branch depends on
            ' EthnicGroup.HasValue.
            MyBase.RaisePropertyChanged("EthnicGroup_IsChecked")
            MyBase.RaisePropertyChanged("EthnicGroup_Visible")
            MyBase.PropertyModified("EthnicGroup_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' An EthnicGroup with no value is hidden in entry mode and shown in other
                        ' modes.
                        If EthnicGroup.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EthnicGroup_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("EthnicGroup")
            If mDefault = "" Then
                Return "Enter EthnicGroup"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " Adult"
    ''' <summary>
    ''' Boolean column, wired like YoungCarer.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "Adult")>
    Public Property Adult As Boolean
        Get
            If isDesignMode Then
                Return False
            End If
            If Not ItemModel Is Nothing Then
                ' A missing ItemModel falls to Return Nothing, which a Boolean property turns into
                ' False.
                Return ItemModel.Adult
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ItemModel.Adult
            If MyBase.ChangePropertyValue(ItemModel.Adult, value, "Adult") Then
                MyBase.RaisePropertyChanged("Adult")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("Adult", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Adult_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("Adult", mDefault) Then
                Return EnsembleViewModel.GetTextString("Adult", "Adult")
            Else
                Return mDefault
            End If
        End Get
    End Property
    Public ReadOnly Property Adult_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    ' As with YoungCarer, VisIfEntered shows this Boolean field in entry mode and
                    ' in other modes alike.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Adult_ToolTip As String
        Get
            Dim mDefault As String = MyBase.UserDefinedToolTip("Adult")
            If mDefault = "" Then
                Return "Enter Adult"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
#Region " DOB"
    ''' <summary>
    ''' A user-supplied formatted value wins when UserGetFormattedValue returns True; otherwise a
    ''' set DOB is formatted, and an empty DOB gives mDefault, which is "" unless that call changed
    ''' it.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetFormattedValue("DOB", mDefault) Then
                If Me.DOB.HasValue Then
                    ' The pattern gives a two-digit day, the culture's abbreviated month name and
                    ' a two-digit year joined by hyphens, and the month text depends on the
                    ' current UI culture.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DOB)
                Else
                    Return mDefault
                End If
            Else
                Return mDefault
            End If
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblApplicationLine", "DOB")>
    Public Property DOB As System.Nullable(Of Date)
        Get
            If isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' A missing ItemModel or an empty model date both read as Nothing.
            If Not ItemModel Is Nothing Then
                If ItemModel.DOB.HasValue Then
                    Return ItemModel.DOB
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Dim oldValue As System.Nullable(Of Date) = ItemModel.DOB
            ' DOB_Formatted is derived from DOB, so it is announced together with DOB, and only
            ' when ChangePropertyValue returns True.
            If MyBase.ChangePropertyValue(ItemModel.DOB, value, "DOB") Then
                MyBase.RaisePropertyChanged("DOB")
                MyBase.RaisePropertyChanged("DOB_Formatted")
            End If
            ' The flags are set on every assignment, including from DOB_IsChecked, which writes
            ' through this setter.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("DOB", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property DOB_Label As String
        Get
            Dim mDefault As String = ""
            If Not MyBase.UserGetLabelDsc("DOB", mDefault) Then
                ' Here key and fallback text are the same, "DOB", since the name has no word
                ' breaks to split.
                Return EnsembleViewModel.GetTextString("DOB", "DOB")
            Else
                Return mDefault
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checked exactly when DOB holds a date.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return Me.DOB.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            Dim existingValue As System.Nullable(Of Date) = DOB
            oldValue = existingValue.HasValue
            ' Unchecking clears DOB; checking writes Date.Now.Date, today with the time of day
            ' stripped. Both paths go through the DOB setter, so DOB and DOB_Formatted
            ' notifications and the modified flags follow.
            If Not value Then
                existingValue = Nothing
                DOB = existingValue
            Else
                DOB = Date.Now.Date
            End If
            ' DOB_Visible is re-announced because its VisIfEntered branch reads DOB.HasValue.
            MyBase.RaisePropertyChanged("DOB_IsChecked")
            MyBase.RaisePropertyChanged("DOB_Visible")
            MyBase.PropertyModified("DOB_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            ' Resolved through Me rather than MyBase, so an override of UserCodeCheckVisibility in
            ' this class would be used here, while the other fields call the base implementation
            ' directly.
            Select Case Me.UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' In entry mode an empty DOB is hidden; in other modes VisIfEntered shows
                        ' it.
                        If Me.DOB.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DOB_ToolTip As String
        Get
            ' Me.UserDefinedToolTip dispatches through any override in this class, unlike the
            ' MyBase calls in the other tooltip properties.
            Dim mDefault As String = Me.UserDefinedToolTip("DOB")
            If mDefault = "" Then
                Return "Enter DOB"
            Else
                Return mDefault
            End If
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Formats ContactShareInfoQuestionDate the same way DOB_Formatted formats DOB: user-formatted
    ''' value first, then the culture-aware two-digit day, abbreviated month and two-digit year,
    ''' else mDefault.
    ''' </summary>
    Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim mDefault As String = ""
            ' UserGetFormattedValue is keyed by the field name, so a user override for this date
            ' is looked up separately from the one for DOB.
            If Not MyBase.UserGetFormattedValue("ContactShareInfoQuestionDate", mDefault) Then
                If Me.ContactShareInfoQuestionDate.HasValue Then
                    ' The current UI culture supplies the month abbreviation, so output varies
                    ' with the culture of the thread reading the property.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactShareInfoQuestionDate)
                Else
                    Return mDefault
                End If
            Else
                Return mDefault
            End If
        End Get
    End Property

End Class
