' Carries a database version number and an application version number as plain integers.
Option Explicit On
Option Strict On
Option Infer Off

Public Class dtoResourceSyncConfiguration
  Public Property DatabaseVersion As Integer


  Public Property ApplicationVersion As Integer
End Class
