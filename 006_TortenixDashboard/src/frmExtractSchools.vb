#Region " Imports "

Imports System.ComponentModel

Imports Infragistics.Win.UltraWinGrid

Imports Tortenix.CoreV4

Imports Zendevio.DataProxy

#End Region

Partial Public Class frmExtractSchools
	Inherits frmBase
	Implements IExtract

#Region " Windows Form Designer generated code "

#End Region

End Class
