' Lists non-cancelled appointments for a date range in a grid, optionally narrowed to one
' consultant, and turns that grid into an HTML appointment register shown in a preview window.
' Load runs once: it reads session values from DLLModule and fills the consultant picker. Show
' saves the picked range back to DLLModule, builds and runs the query, and lays out the grid.
' Preview reads only the grid and the saved range, so Show must run first; with no rows it just
' reports that no data exists. The register puts a heading above each consultant's rows, which
' relies on the query sorting by consultant name.
Imports System.Net
Imports System.Text

Public Class HMViewApps
    ''' <summary>
    ''' Guard for the load handler: 0 until the first load does its setup, then 1, so a repeated
    ''' Load event does nothing.
    ''' </summary>
    Dim ActiInit As Integer = 0
    Dim misErrors As VariantType

    ''' <summary>
    ''' SQL text built by Show, rebuilt from scratch on every click.
    ''' </summary>
    Dim mQuery As String
    Dim sErrMessage As String
    ''' <summary>
    ''' Rights taken from the first four characters of DLLModule.sAccess, where a "1" means allowed.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    ''' <summary>
    ''' Last result of Show; the grid is bound to its default view, and the patient count is
    ''' computed from it.
    ''' </summary>
    Dim dtTable As DataTable

    ''' <summary>
    ''' Makes Enter act like Tab in text boxes, combo boxes and date pickers, so data entry moves
    ''' from field to field.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' WParam holds the virtual key code without modifiers, so Shift+Enter or Ctrl+Enter match
        ' too.
        Select Case msg.WParam.ToInt32()
            Case Keys.Enter
                ' Matching is on the exact runtime type name, so a subclass such as a
                ' MaskedTextBox falls through to the base handling.
                Select Case Me.ActiveControl.GetType.Name.ToUpper

                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        ' Returning True marks the key as handled, so the form does not also
                        ' process Enter, for instance through an accept button.
                        Return True

                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True

                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True

                End Select
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub HMViewApps_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim sAccessTmp As String

        If ActiInit > 0 Then Exit Sub
        ActiInit = 1
        ' The caption joins the menu description, company and user; for example "Appointments",
        ' "Main Clinic" and "u1" give "Appointments @ Main Clinic (u1) ".
        Me.Text = DLLModule.sMenudesc & " @ " & DLLModule.sCompName & " (" & DLLModule.sUserId & ") "


        sAccessTmp = DLLModule.sAccess

        ' Mid returns an empty string when the start is past the end, so an access string shorter
        ' than four characters leaves the remaining rights False; for example "110" grants add and
        ' edit but neither delete nor print.
        AlowAdd = Mid(sAccessTmp, 1, 1) = "1"
        AlowEdt = Mid(sAccessTmp, 2, 1) = "1"
        AlowDel = Mid(sAccessTmp, 3, 1) = "1"
        AlowPrnt = Mid(sAccessTmp, 4, 1) = "1"

        Me.Tag = DLLModule.sFormpara

        ' Consultants are bound first, then the range saved in DLLModule becomes the default for
        ' both pickers.
        BindConsultants()
        datefm.Value = DLLModule.mdatefm
        dateto.Value = DLLModule.mdateto
    End Sub
    Private Sub BindConsultants()
        Dim dtItems As DataTable

        dtItems = HMWebAPIs.hmconsultants_getdata(0, "")

        drname.DisplayMember = "consname"
        drname.ValueMember = "consid"
        drname.DataSource = dtItems.DefaultView
        ' Selecting the first item and then clearing the text leaves the picker blank; Show
        ' filters on consultant only when the text is non-blank, so the default is all
        ' consultants.
        If dtItems.Rows.Count >= 1 Then drname.SelectedIndex = 0
        drname.Text = ""
    End Sub
    ''' <summary>
    ''' Saves the picked range to DLLModule first, so the register heading and the next opening of
    ''' the form use the same range the grid was loaded with.
    ''' </summary>
    Private Sub cmdShowReport_Click(sender As Object, e As System.EventArgs) Handles cmdShowReport.Click
        DLLModule.mdatefm = datefm.Value
        DLLModule.mdateto = dateto.Value
        misErrors = VariantType.Empty

        If misErrors > 0 Then
            Exit Sub
        End If

        mQuery = "select a.appid,a.patientname,a.mrno,a.cell,a.phone,a.appdate,a.apptime,a.userid,a.bdate,a.fuori,a.drname,a.reminder,a.remarks,a.napptimeampm,a.napptimehr,a.napptimemn "
        ' Rows whose iscancel is null, zero or negative count as not cancelled; any positive value
        ' hides the row.
        mQuery = mQuery & "from hmapp a where (a.iscancel is null or a.iscancel<=0) "
        ' Both ends are inclusive, and the dates are written as text in the sDtQuery format, so
        ' the comparison depends on that format matching how the database compares appdate.
        mQuery = mQuery & "and (a.appdate>='" & Format(DLLModule.mdatefm, DLLModule.sDtQuery) & "' and a.appdate<='" & Format(DLLModule.mdateto, DLLModule.sDtQuery) & "') "
        ' The test is on the combo's text, but the value used is its SelectedValue, the consid of
        ' the chosen item; Val turns it into a number, so the id is placed unquoted.
        If Len(Trim(drname.Text)) > 0 Then
            mQuery = mQuery & "and a.consid=" & Val(drname.SelectedValue) & " "
        End If
        ' Sorting by consultant name keeps each consultant's rows together, and the register's
        ' one-heading-per-consultant grouping depends on that; within a consultant, the hidden
        ' AM/PM, hour and minute fields give time order.
        mQuery = mQuery & "order by a.drname,a.napptimeampm,a.napptimehr,a.napptimemn "
        ' Runs against the connection described by DBFunctions' dsnCompType and dsnCompStr.
        dtTable = DBFunctions.getdataseq(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        ' Binding to the default view shows the rows in the query's order until the grid is
        ' re-sorted.
        DataGridView1.DataSource = dtTable.DefaultView
        DataGridView1.ReadOnly = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect

        ' Each column named here must exist in the returned table; indexing a missing name throws
        ' and stops the layout.
        With DataGridView1
            .Columns("rowid").HeaderText = "S.No."
            .Columns("appid").HeaderText = "App-Id"
            .Columns("patientname").HeaderText = "Patient Name"
            .Columns("mrno").HeaderText = "M/R No."
            .Columns("cell").HeaderText = "Cell No."
            .Columns("phone").HeaderText = "Contact No."
            .Columns("appdate").HeaderText = "App-Date"
            .Columns("apptime").HeaderText = "App-Time"
            .Columns("userid").HeaderText = "Book-By"
            .Columns("bdate").HeaderText = "Book-Date"
            .Columns("fuori").HeaderText = "FUORI"
            .Columns("drname").HeaderText = "Consultant Name"
            .Columns("reminder").HeaderText = "Reminder"
            .Columns("remarks").HeaderText = "Remarks"

            ' These three fields exist only to order the rows, so they are hidden.
            .Columns("napptimeampm").Visible = False
            .Columns("napptimehr").Visible = False
            .Columns("napptimemn").Visible = False

            .Columns("rowid").Width = 50
            .Columns("appid").Width = 80
            .Columns("patientname").Width = 150
            .Columns("mrno").Width = 80
            .Columns("cell").Width = 100
            .Columns("phone").Width = 100
            .Columns("appdate").Width = 70
            .Columns("apptime").Width = 60
            .Columns("userid").Width = 60
            .Columns("bdate").Width = 70
            .Columns("fuori").Width = 50
            .Columns("drname").Width = 100
            .Columns("reminder").Width = 100
            .Columns("remarks").Width = 100
        End With

        ' Any error in the count is ignored and leaves the label as it was; Compute counts rows
        ' whose MRNo is not null, so 6 rows with one null number show 5.
        On Error Resume Next
        tpatientcount.Text = dtTable.Compute("count(MRNo)", "")
        On Error GoTo 0
    End Sub
    Private Sub cmdPrvw_Click(sender As Object, e As System.EventArgs) Handles cmdPrvw.Click
        RefrPrnt(1)
    End Sub
    Private Sub cmdPrnt_Click(sender As Object, e As System.EventArgs)
        RefrPrnt(2)
    End Sub
    ''' <summary>
    ''' Builds the register from whatever the grid currently holds and shows it in a modal browser
    ''' window.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)
        Dim MyQueryDisplay As ShowHTMLRpt
        Dim mHTMLTable As String

        misErrors = VariantType.Empty

        If misErrors > 0 Then
            Exit Sub
        End If
        ' An empty grid ends here with a message, including a grid never filled because Show was
        ' not clicked.
        If DataGridView1.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If
        Me.Cursor = Cursors.Default

        ' The HTML comes from the grid rather than dtTable, so it follows the grid's current row
        ' order.
        mHTMLTable = ConvertToHtmlFile()

        Me.Cursor = Cursors.Default
        ' The register is handed over as HTML text and shown modally. This method returns only
        ' after the preview window closes, and then disposes it.
        MyQueryDisplay = New ShowHTMLRpt
        With MyQueryDisplay
            .WebBrowser1.DocumentText = mHTMLTable
            .ShowDialog()
            .Dispose()
        End With
    End Sub
    Private Sub HMViewApps_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    ''' <summary>
    ''' Clearing the text is enough to drop the consultant filter on the next Show, since the filter
    ''' tests only the text.
    ''' </summary>
    Private Sub DrNameClr_Click(sender As System.Object, e As System.EventArgs) Handles DrNameClr.Click
        drname.Text = ""
    End Sub
    Private Sub PanelAcct_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelAcct.Paint

    End Sub

    ''' <summary>
    ''' Converts any cell value to text and escapes HTML characters; Convert.ToString gives an empty
    ''' string for Nothing and DBNull, and "A &amp; B" becomes "A &amp;amp; B".
    ''' </summary>
    Private Function HtmlText(ByVal value As Object) As String
        Return WebUtility.HtmlEncode(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Builds the whole register as one HTML string: a company heading, the saved date range and a
    ''' header row, then, for each consultant, a heading row followed by one row per appointment.
    ''' </summary>
    Private Function ConvertToHtmlFile() As String
        Dim body As StringBuilder
        Dim sPrvDrName As String

        body = New StringBuilder
        body.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        body.Append("<head>")
        body.Append("<title>")
        body.Append("</title>")
        body.Append("<style>")
        body.Append("p.ex1 {")
        body.Append("padding-bottom: 25px;")
        body.Append("}")
        body.Append("</style>")
        body.Append("</head>")
        body.Append("<body>")
        ' The company name is escaped like the cell values, so characters such as & print
        ' literally.
        body.Append("<h3>" & HtmlText(DLLModule.sCompName) & "</h3>")
        ' The heading names the range that the last Show saved, which is the range of the grid's
        ' rows even when the pickers have changed since.
        body.Append("<h3>Appointment Register : " & Format(DLLModule.mdatefm, DLLModule.sDtQuery) & " - " & Format(DLLModule.mdateto, DLLModule.sDtQuery) & "</h3>")
        body.Append("<br />")

        body.Append("<p class='ex1'>")
        body.Append("<table border='1px' cellpadding='5' cellspacing='0' ")
        body.Append("style='border: solid 1px blue; font-size: x-small;'>")
        body.Append("<tr align='center' valign='top'>")

        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>S.No.</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>Patient Name</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>Cell #</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>Land Line #</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>App-Date</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>Time</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>By</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>B-Date</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>F/U or I</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>M/R No.</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>Reminder</td>")
        body.Append("<td align='center' valign='top' style='border: solid 1px blue;'>Remarks</td>")
        body.Append("</tr>")
        ' Starting value, so the first row whose trimmed name is not "." opens a heading.
        sPrvDrName = "."

        ' Walks the grid's rows in their displayed order; if that order no longer follows
        ' consultant name, one consultant can get several heading rows.
        For sn As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Rows without a consultant name are left out of the register entirely.
            If IsDBNull(DataGridView1.Rows(sn).Cells("drname").Value) Then Continue For
            ' Names are compared after trimming, so "Dr A" and "Dr A " share one heading.
            If Trim(DataGridView1.Rows(sn).Cells("drname").Value) <> sPrvDrName Then
                sPrvDrName = Trim(DataGridView1.Rows(sn).Cells("drname").Value)

                body.Append("<tr align='left' valign='top'>")
                body.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                body.Append("&nbsp")
                body.Append("</td>")
                body.Append("<td colspan='10' align='left' valign='top' style='border: solid 1px black;'>")
                body.Append("<h3>" & HtmlText(sPrvDrName) & "</h3>")
                body.Append("</td>")
                body.Append("</tr>")
            End If

            body.Append("<tr align='left' valign='top'>")

            ' Every data cell follows one pattern: a null or blank-after-trimming value prints a
            ' non-breaking space so the bordered cell keeps its shape; any other value prints as
            ' encoded text.
            body.Append("<td width='30px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("rowid").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("rowid").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("rowid").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='200px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("patientname").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("patientname").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("patientname").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='80px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("cell").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("cell").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("cell").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='80px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("phone").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("phone").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("phone").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='80px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("appdate").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("appdate").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    ' Only the date part is printed, in the culture's short form.
                    body.Append(HtmlText(FormatDateTime(DataGridView1.Rows(sn).Cells("appdate").Value, DateFormat.ShortDate)))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='80px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("apptime").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("apptime").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("apptime").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='80px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("userid").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("userid").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("userid").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='80px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("bdate").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("bdate").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    ' Same date part as the appointment date.
                    body.Append(HtmlText(FormatDateTime(DataGridView1.Rows(sn).Cells("bdate").Value, DateFormat.ShortDate)))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='50px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("fuori").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("fuori").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("fuori").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='50px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("mrno").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("mrno").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("mrno").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='100px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("reminder").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("reminder").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("reminder").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("<td width='150px' align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(sn).Cells("remarks").Value) Then
                body.Append("&nbsp")
            Else
                If Len(Trim(DataGridView1.Rows(sn).Cells("remarks").Value)) <= 0 Then
                    body.Append("&nbsp")
                Else
                    body.Append(HtmlText(DataGridView1.Rows(sn).Cells("remarks").Value))
                End If
            End If
            body.Append("</td>")

            body.Append("</tr>")
        Next
        body.Append("</table>")

        body.Append("</p>")

        body.Append("</body>")
        body.Append("</html>")
        Return body.ToString()
    End Function
End Class
