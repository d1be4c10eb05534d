Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

#Region "ControlDeclaration"

#End Region
End Class
