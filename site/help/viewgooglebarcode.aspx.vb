Imports Telerik.Web.UI
Imports Telerik.Web.UI.Barcode
Imports System.Web.UI

Partial Class help_viewgooglebarcode
Inherits System.Web.UI.Page

End Class
