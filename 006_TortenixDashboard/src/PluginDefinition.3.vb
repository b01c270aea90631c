' Runs dashboard searches by choosing one record lookup based on a function key and returning what
' it finds. Each recognised key creates the matching data proxy on Common.ConnectionKey and reads
' either the typed text or the chosen drop-down value from the DashboardSearch. It passes that
' value, the current column name and Common.IncludeArchive to the proxy's lookup method. The
' result goes back as a typed list wrapped in Object, and the caller's DefaultList is returned
' only when no key matches.
Option Strict Off
Imports System.Data.SqlClient
Imports Tortenix.DataObject
Imports Tortenix.Insight.Models
Imports Tortenix.Manager.DataProxy
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.dtoUserPreference
Imports Tortenix.DataObject.dtoCustomView

Partial Public Class PluginDefinition

    Implements IPluginDefinitionInterface


    ''' <summary>
    ''' Returns a List of the lookup DTO for the entity named by FunctionKey, or Nothing when the
    ''' key matches but its search type has no branch, or DefaultList when the key matches no case;
    ''' for example "Pupil" with a Text search returns the PupilLookup result filtered on
    ''' CurrentSearchColumn.ColumnName by TextValue.
    ''' </summary>
    Public Function GetSearchInfoLines(ByVal FunctionKey As String, ByVal Searchinfo As Tortenix.CoreV4.DashboardSearch, ByVal DefaultList As Object) As Object Implements Tortenix.CoreV4.IPluginDefinitionInterface.GetSearchInfoLines
        Select Case FunctionKey
            Case "Creditor"
                ' Starts as Nothing so that a search type with no branch below (NotSet here) makes
                ' the method return Nothing instead of falling through to DefaultList.
                Dim lsClist As List(Of dtoCreditorLookup) = Nothing
                ' The Using block disposes the proxy on every exit, so the lookup must finish
                ' inside it; only the returned list is used afterwards.
                Using Stu As New Creditor(Common.ConnectionKey)
                    ' Text searches pass TextValue and DropDown searches pass DropDownValue; both
                    ' go to the same lookup method, so only the value source differs.
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.CreditorLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.CreditorLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                ' Reached after the proxy is disposed; the list may be empty, filled, or Nothing
                ' if no search-type case ran.
                Return lsClist
            ' Follows the same proxy, search-type and return pattern as the creditor branch, with
            ' the resource lookup and its DTO type.
            Case "Resource"
                Dim lsClist As List(Of dtoResourceLookup) = Nothing
                Using Stu As New Resource(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.ResourceLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.ResourceLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist
            ' Pupil searches also ignore NotSet, so an unset search type yields Nothing here.
            Case "Pupil"
                Dim lsClist As List(Of dtoPupilLookup) = Nothing
                Using Stu As New Pupil(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.PupilLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.PupilLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist
            ' Parent lookups follow the pattern above and return dtoParentLookup rows.
            Case "Parent"

                Dim lsClist As List(Of dtoParentLookup) = Nothing
                Using Stu As New Parent(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.ParentLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.ParentLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist

            ' Uses the Contact proxy rather than a separate account proxy; the CRMContact branch
            ' below uses the same proxy with a different lookup method.
            Case "CRMAccount"

                Dim lsClist As List(Of dtoAccountLookup) = Nothing
                Using Stu As New Contact(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.AccountLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.AccountLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist

            ' Shares the Contact proxy with CRMAccount but calls ContactLookup and returns
            ' dtoContactLookup rows.
            Case "CRMContact"

                Dim lsClist As List(Of dtoContactLookup) = Nothing
                Using Stu As New Contact(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.ContactLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.ContactLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist
            ' Uses the Debtor proxy's individual lookup; PupilPayerOrganisation uses the same
            ' proxy and the same dtoDebtorLookup type but calls the organisation lookup.
            Case "PupilPayerIndividual"

                Dim lsClist As List(Of dtoDebtorLookup) = Nothing
                Using Stu As New Debtor(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.DebtorIndividualLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.DebtorIndividualLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist
            Case "Governor"

                Dim lsClist As List(Of dtoGovernorLookup) = Nothing
                ' Creates the proxy from the class named Governor1, while the lookup method and
                ' DTO keep the Governor name.
                Using Stu As New Governor1(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        ' Unlike most branches, NotSet is handled here and treated exactly like
                        ' Text, so an unset search type still runs a lookup with TextValue.
                        Case DashboardSearch.SearchType.NotSet
                            lsClist = Stu.GovernorLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.GovernorLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.GovernorLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist

            ' Returns the same dtoDebtorLookup type as PupilPayerIndividual, so callers cannot
            ' tell the two apart by list type alone.
            Case "PupilPayerOrganisation"

                Dim lsClist As List(Of dtoDebtorLookup) = Nothing
                Using Stu As New Debtor(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.DebtorOrganisationLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.DebtorOrganisationLookup(Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist

            Case "School"

                Dim lsClist As List(Of dtoSchoolLookup) = Nothing
                Using Stu As New School(Common.ConnectionKey)
                    Select Case Searchinfo.CurrentSearchColumn.SearchType
                        ' School is the other branch where NotSet falls back to a TextValue search
                        ' rather than returning Nothing.
                        Case DashboardSearch.SearchType.NotSet
                            ' SchoolLookup takes an extra leading argument, passed as Nothing in
                            ' all three search-type cases before the usual archive flag, column
                            ' and value.
                            lsClist = Stu.SchoolLookup(Nothing, Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.Text
                            lsClist = Stu.SchoolLookup(Nothing, Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.TextValue)
                        Case DashboardSearch.SearchType.DropDown
                            lsClist = Stu.SchoolLookup(Nothing, Common.IncludeArchive, Searchinfo.CurrentSearchColumn.ColumnName, Searchinfo.DropDownValue)
                    End Select

                End Using
                Return lsClist

        End Select

        ' Reached only when FunctionKey matches none of the cases above; matched keys always
        ' return from inside their own branch, even when that result is Nothing.
        Return DefaultList
    End Function

End Class
