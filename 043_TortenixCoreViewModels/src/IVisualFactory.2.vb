Imports Tortenix.Xperios.Core

Partial Public Interface IVisualFactory


End Interface
