' Supplies this record card form's function key, "Teacher", by overriding the base form's
' SetFunctionKey method.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class frmTeacher
    Inherits Tortenix.Dashboard.frmRecordCardBase

#Region " Property Events "
#End Region

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Teacher"
    End Sub


End Class
