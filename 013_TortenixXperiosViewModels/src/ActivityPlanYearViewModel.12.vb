Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums


Partial Public Class ActivityPlanYearViewModel



End Class
