' After the item grid binds, sets its header, pager and column visibility from page and request
' values, then calls ApprovalReqdChangeRights; any exception is logged and not rethrown.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CylazaFx40.Mediware.CAS.Core
Imports CylazaFx40.Mediware.CAS.Domain

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

    Protected Sub grdItem_DataBound(sender As Object, e As System.EventArgs) Handles grdItem.DataBound
        Try
            ' Header cells render as th elements, and with the TableSection settings below the
            ' grid emits thead and tfoot sections.
            Me.grdItem.UseAccessibleHeader = True

            If Not IsNothing(Me.grdItem.HeaderRow) Then
                Me.grdItem.HeaderRow.TableSection = TableRowSection.TableHeader
            End If

            If Not IsNothing(Me.grdItem.TopPagerRow) Then
                Me.grdItem.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If

            If Not IsNothing(Me.grdItem.BottomPagerRow) Then
                Me.grdItem.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If
            ' The empty branch keeps the header cell at index 8 visible when the flag is "Y";
            ' otherwise only that header cell is hidden.
            If hdnToothNoEntry.Value = "Y" Then
            Else
                If Not IsNothing(Me.grdItem.HeaderRow) Then
                    grdItem.HeaderRow.Cells(8).Visible = False
                End If
            End If
            ' The OPIP check takes precedence, so OrderFrom is only examined for other OPIP
            ' values.
            If Request.Item("OPIP") = "IP" Or Request.Item("OPIP") = "DS" Then
                Me.grdItem.Columns(13).Visible = False
            ElseIf Request.Item("OrderFrom") = "INS" Then
                ' Setting a CSS class leaves these cells in the markup, whereas Visible = False
                ' above stops column 13 from rendering.
                grdItem.Columns(10).ItemStyle.CssClass = "dispnone"
                grdItem.Columns(11).ItemStyle.CssClass = "dispnone"
            End If

            ApprovalReqdChangeRights()
        Catch ex As Exception
            ' The exception is logged and swallowed, so the page keeps rendering.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
End Class
