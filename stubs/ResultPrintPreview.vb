' Stand-in for the program's print preview, ~/LabResult/ResultPrintPreview.aspx (not part of this screen): it shows
' its query (Page, PrintStat, Mode) and every row of Session("PrintData") as a table.
Namespace ASP
    Public Class labresult_resultprintpreview_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Writes the whole response itself and never calls MyBase.Render, so, unlike an ordinary
        ''' System.Web.UI.Page, no control tree or server form is rendered.
        ''' </summary>
        Protected Overrides Sub Render(writer As System.Web.UI.HtmlTextWriter)
            writer.Write("<!DOCTYPE html><html><head><title>Result Print Preview</title></head><body><p>")
            For Each key In {"Page", "PrintStat", "Mode"}
                writer.Write(key & ": " & HttpUtility.HtmlEncode(Request.QueryString(key)) & "<br/>")
            Next
            writer.Write("</p><table border=""1"">")
            Dim data = TryCast(Session("PrintData"), DataTable)
            If data IsNot Nothing Then
                writer.Write("<tr>")
                For Each column As DataColumn In data.Columns
                    writer.Write("<th>" & HttpUtility.HtmlEncode(column.ColumnName) & "</th>")
                Next
                writer.Write("</tr>")
                For Each row As DataRow In data.Rows
                    writer.Write("<tr>")
                    For Each value In row.ItemArray
                        writer.Write("<td>" & HttpUtility.HtmlEncode(value.ToString()) & "</td>")
                    Next
                    writer.Write("</tr>")
                Next
            End If
            writer.Write("</table></body></html>")
        End Sub
    End Class
End Namespace
