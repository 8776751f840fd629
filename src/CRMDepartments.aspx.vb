Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Public Class CRM_CRMDepartments
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared helper used by the save and edit handlers to push client script into the response.
    ''' </summary>
    Private _genFun As New GenFunction
    ''' <summary>
    ''' Business-layer instance reused by btnSave_Click for the duplicate check and the save itself.
    ''' </summary>
    Private _departmentbll As New CrmBLL


    ''' <summary>
    ''' Runs the session check on every request, including postbacks, before any grid or form work
    ''' happens.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objGenFun As New GenFunction
        objGenFun.CheckCRMSession()
        If Not IsPostBack Then

            ' The table is built only on the first load; on postbacks, btnSave_Click rebuilds it
            ' after saving, while BTedit_ServerClick does not rebuild it.
            FillDepartmentRepeater()

        End If

    End Sub

    ''' <summary>
    ''' Builds the whole department table as an HTML string and writes it into CRMDeptDtls, so the
    ''' markup lives here rather than in a data-bound control.
    ''' </summary>
    Public Sub FillDepartmentRepeater()

        Dim BLLClass As New Cylaza.Mediware.CAS.Domain.CrmBLL()
        Dim objAppDto As New CrmDepatmentsDto()
        Dim objGenFun As New GenFunction

        ' The department list is filtered by the logged-in user's code taken from session.
        objAppDto.US_CODE = Session("UserCode")
        Dim dt As DataTable = BLLClass.GetDepartments(objAppDto)

        ' When there are no rows, the container gets a plain message and a warning popup instead
        ' of an empty table.
        If dt.Rows.Count > 0 Then

            Dim Msginnerhtml As New Text.StringBuilder

            Msginnerhtml.AppendLine("<table id='tbDept' style ='width:100%;margin-top:0px;' class='table' >")
            Msginnerhtml.AppendLine("<thead class='theadstyle CRMColor' >")

            Msginnerhtml.AppendLine("<tr style='height:30px'>")
            Msginnerhtml.AppendLine("<td style='width:10% ;text-align:center '>")
            Msginnerhtml.AppendLine("Sl#")
            Msginnerhtml.AppendLine("</td>")
            Msginnerhtml.AppendLine("<td style='width:55% '>")
            Msginnerhtml.AppendLine("Groups")
            Msginnerhtml.AppendLine("</td>")
            Msginnerhtml.AppendLine("<td style=' width:25% '>")
            Msginnerhtml.AppendLine("Status")
            Msginnerhtml.AppendLine("</td>")
            Msginnerhtml.AppendLine("<td  style='width:5% '>")
            Msginnerhtml.AppendLine("</td>")
            Msginnerhtml.AppendLine("<td style='width: 5%;'>")
            Msginnerhtml.AppendLine("</td>")
            Msginnerhtml.AppendLine("</tr>")

            Msginnerhtml.AppendLine("</thead>")

            ' Serial numbers follow the row order returned by GetDepartments and are independent
            ' of GR_CODE.
            Dim slNo As Integer = 0

            For Each dr As DataRow In dt.Rows

                Msginnerhtml.AppendLine("<tbody>")
                Msginnerhtml.AppendLine("<tr  >")

                Msginnerhtml.AppendLine("<td style='width:10%;' class='crmtd1 CrmTdBorder '>")
                slNo += 1
                Msginnerhtml.AppendLine(slNo)
                Msginnerhtml.AppendLine("</td>")

                '---Group
                Msginnerhtml.AppendLine("<td style='width: 55%;' class='CrmTdBorder'>")
                Msginnerhtml.AppendLine("<div class='crmtddiv CRMFontColor' >")

                ' Shows the description followed by the outlet count, e.g. GRC_DESC "Sales" with
                ' OUTLETS 3 renders "Sales(3)"; a null description renders just "(3)". Both values
                ' are HTML-encoded before insertion.
                Msginnerhtml.AppendLine(Server.HtmlEncode(If(Not IsDBNull(dr("GRC_DESC")), dr("GRC_DESC").ToString(), "")) + "(" + Server.HtmlEncode(dr("OUTLETS").ToString) + ")")

                Msginnerhtml.AppendLine("</div>")
                Msginnerhtml.AppendLine("<div class='TrDescription' >")

                Msginnerhtml.AppendLine(Server.HtmlEncode(If(Not IsDBNull(dr("GRC_DESCINFO")), dr("GRC_DESCINFO").ToString(), "")))

                Msginnerhtml.AppendLine("</div>")
                Msginnerhtml.AppendLine("</td>")


                Msginnerhtml.AppendLine("<td style='width: 25%;' class='CrmTdBorder'>")
                Msginnerhtml.AppendLine("<div class='crmtddiv CRMFontColor' >")
                ' A "Y" status shows Active and any other non-null value shows Inactive; a null
                ' status leaves the cell empty.
                If Not IsDBNull(dr("GRC_STATUS")) Then
                    Msginnerhtml.AppendLine(IIf(dr("GRC_STATUS") = "Y", "Active", "Inactive"))
                Else
                    Msginnerhtml.AppendLine("")
                End If
                Msginnerhtml.AppendLine("</div>")
                Msginnerhtml.AppendLine("</td>")

                Msginnerhtml.AppendLine("<td class='CrmTdBorder' style='width: 5%;' >")
                ' The encoded GR_CODE is stored in data-slno, so the client side can read which
                ' department an edit click refers to.
                Msginnerhtml.AppendLine(" <img id='btnedit'  src='../Img/edit.png' alt='Edit img' style='padding: 1px; margin-top: 1px;'  class='NewButton editbtn' data-slno='" & Server.HtmlEncode(dr("GR_CODE").ToString()) & "'>")
                Msginnerhtml.AppendLine("</td>")
                Msginnerhtml.AppendLine("<td class='CrmTdBorder' style='width: 5%;' >")
                Msginnerhtml.AppendLine(" <input type='hidden' runat='server' id='hdnGrcode' value='" & Server.HtmlEncode(dr("GR_CODE").ToString()) & "'  />   ")
                Msginnerhtml.AppendLine("</td>")
                Msginnerhtml.AppendLine("</tr>")
                Msginnerhtml.AppendLine("</tbody>")

            Next


            Msginnerhtml.AppendLine("</table>")
            ' Assigning InnerHtml replaces whatever table was rendered on the previous request.
            CRMDeptDtls.InnerHtml = Msginnerhtml.ToString

        Else
            CRMDeptDtls.InnerHtml = "No Data Found"
            objGenFun.RunScript(Me, "ShowError('Warning','No Data Found')", True)

        End If


    End Sub
    Protected Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim objDto As New CrmDepatmentsDto

        ' An empty department name stops the save before any database call.
        If txtDepartment.Value = "" Then

            _genFun.RunScript(Me, "ShowError('Warning','Please enter Message');", True)
            Exit Sub
        End If
        ' hdnGrcodemode carries the selected department code: 0 means a new department, and a
        ' non-zero value means the record loaded by BTedit_ServerClick.
        objDto.GR_CODE = hdnGrcodemode.Value
        objDto.GRC_ALIAS = txtAlias.Value
        objDto.GRC_DESC = txtDepartment.Value
        objDto.GRC_DESCINFO = txtDeptDesc.Value
        objDto.US_CODE = Session("UserCode")
        ' The checkbox is mapped to the same "Y"/"N" flag that the table reads when it renders the
        ' status.
        If chkDeptActive.Checked = True Then
            objDto.GRC_STATUS = "Y"
        Else
            objDto.GRC_STATUS = "N"
        End If

        ' The duplicate lookup runs only for new records, so editing an existing department is
        ' never blocked by its own row.
        If objDto.GR_CODE = 0 Then
            Dim dt As DataTable = _departmentbll.GetDepartmentsDetails(objDto)
            If dt.Rows.Count > 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Department Already Exist');", False)
                Exit Sub
            End If
        End If

        ' SaveDepartments receives GR_CODE together with the form values; its boolean result picks
        ' the success or error path.
        If _departmentbll.SaveDepartments(objDto) Then
            ' Resetting the code to 0 and clearing the fields makes the next save count as a new
            ' department, and the dialog and backdrop are then hidden.
            hdnGrcodemode.Value = 0
            txtAlias.Value = ""
            txtDepartment.Value = ""
            txtDeptDesc.Value = ""
            chkDeptActive.Checked = False
            _genFun.RunScript(Me, "   $('#" & AddDeptDiv.ClientID & "').hide();", True)
            _genFun.RunScript(Me, "   $('#" & divBackground.ClientID & "').hide();", True)
            _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully');", False)
        Else
            _genFun.RunScript(Me, "ShowError('Error','Error on Saving');", True)
        End If
        ' The table is refreshed after both successful and failed saves, but not when the
        ' duplicate check exits early.
        FillDepartmentRepeater()
    End Sub

    ''' <summary>
    ''' Loads the department whose code was placed in hdnGrcodemode, fills the dialog fields and
    ''' shows the dialog; the code stays in the hidden field, so a following save updates that
    ''' record.
    ''' </summary>
    Protected Sub BTedit_ServerClick(sender As Object, e As EventArgs) Handles BTedit.ServerClick
        Dim objBLL As New CrmBLL
        Dim objDto As New CrmDepatmentsDto

        objDto.GR_CODE = hdnGrcodemode.Value
        ' The lookup uses only GR_CODE; if it finds no row, the form is left unchanged and the
        ' dialog stays hidden.
        Dim dt As DataTable = objBLL.GetDepartmentsDetails(objDto)
        If dt.Rows.Count > 0 Then

            _genFun.RunScript(Me, "   $('#" & AddDeptDiv.ClientID & "').show();", True)
            _genFun.RunScript(Me, "   $('#" & divBackground.ClientID & "').show();", True)
            txtDepartment.Value = dt.Rows(0)("GRC_DESC")
            objDto.US_CODE = dt.Rows(0)("US_CODE")
            objDto.GR_CODE = dt.Rows(0)("GR_CODE")

            ' Optional columns are checked for DBNull so the text boxes receive an empty string
            ' instead.
            If Not IsDBNull(dt.Rows(0)("GRC_DESCINFO")) Then
                txtDeptDesc.Value = dt.Rows(0)("GRC_DESCINFO")
            Else
                txtDeptDesc.Value = ""
            End If

            If Not IsDBNull(dt.Rows(0)("GRC_ALIAS")) Then
                txtAlias.Value = dt.Rows(0)("GRC_ALIAS")
            Else
                txtAlias.Value = ""
            End If

            ' ToString turns a null status into an empty string, which falls through to leave the
            ' checkbox unchecked.
            Dim val As String = dt.Rows(0)("GRC_STATUS").ToString()

            If val = "Y" Then
                chkDeptActive.Checked = True
            Else
                chkDeptActive.Checked = False
            End If

        End If


    End Sub


End Class
