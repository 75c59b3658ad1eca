Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly attribute above runs these tests one at a time, since each one empties and refills
''' the hmapp and hmconsultants tables and sets the module values that the form reads when it opens.
''' </summary>
Public Class HMViewAppsTests
    ''' <summary>
    ''' A fixed day keeps the expected ids and the register's heading from moving with today's date.
    ''' </summary>
    Private Shared ReadOnly Day1 As Date = #3/1/2026#

    ' Puts in two doctors and their appointments around the range Day1 .. Day1+2.
    Private Shared Sub Clinic()
        ' Consultants numbers the names in order, so Dr. Zed is consid 1 and the other is 2. The
        ' second name's <, > and & test the register's escaping, and it sorts before Dr. Zed.
        Consultants("Dr. Zed", "Dr. <Adam> & Co")
        Appointment(11, Day1, 1, "Dr. Zed", 9)
        ' A cancel flag of 0 still counts as booked, like the Nothing of the others. Only
        ' appointment 14, with a flag of 1, is dropped.
        Appointment(12, Day1.AddDays(2), 1, "Dr. Zed", 8, 0)
        Appointment(13, Day1.AddDays(1), 2, "Dr. <Adam> & Co", 10)
        Appointment(14, Day1.AddDays(1), 2, "Dr. <Adam> & Co", 11, 1)
        ' Appointments 15 and 16 fall one day on either side of the range Day1 .. Day1+2.
        Appointment(15, Day1.AddDays(-1), 1, "Dr. Zed", 10)
        Appointment(16, Day1.AddDays(3), 2, "Dr. <Adam> & Co", 12)
    End Sub

    Private Shared Sub ShowRange(ByVal frm As HMViewApps, ByVal dFrom As Date, ByVal dTo As Date)
        ' Setting the pickers alone lists nothing. The Show click runs the query with their
        ' values.
        frm.datefm.Value = dFrom
        frm.dateto.Value = dTo
        frm.cmdShowReport.PerformClick()
    End Sub

    Private Shared Function AppIds(ByVal frm As HMViewApps) As String
        Return String.Join(",", frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("appid").Value.ToString()))
    End Function

    ''' <summary>
    ''' Invoke passes no arguments, so ConvertToHtmlFile must take none. If the method is renamed,
    ''' this call fails only at run time.
    ''' </summary>
    Private Shared Function RegisterHtml(ByVal frm As HMViewApps) As String
        ' Mono's WebBrowser drops the text it is handed, so the register is read where the form
        ' makes it.
        Return CStr(GetType(HMViewApps).GetMethod("ConvertToHtmlFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing))
    End Function

    <Fact>
    Public Sub LoadListsConsultantsAndNamesTheUser()
        Consultants("Dr. Zed", "Dr. Adam")
        Dim frm As HMViewApps = OpenForm()
        Dim sNames As String = "", sText As String = Nothing

        RunForm(frm, Sub()
                         sNames = String.Join(",", frm.drname.Items.Cast(Of DataRowView).Select(Function(r) r("consname") & "=" & r("consid")))
                         sText = frm.drname.Text
                     End Sub)

        Assert.Equal("Dr. Adam=2,Dr. Zed=1", sNames)
        Assert.Equal("", sText)
        ' The title joins the menu, the company and the user that OpenForm sets, and ends with a
        ' space.
        Assert.Equal("Appointments @ City Hospital (admin) ", frm.Text)
    End Sub

    <Fact>
    Public Sub LoadWithNoConsultantsBindsAnEmptyList()
        Consultants()
        Dim frm As HMViewApps = OpenForm()
        Dim nItems As Integer = -1, bColumns As Boolean

        RunForm(frm, Sub()
                         nItems = frm.drname.Items.Count
                         ' The list still has consid because hmconsultants_getdata adds its
                         ' columns before it merges an empty answer.
                         bColumns = CType(frm.drname.DataSource, DataView).Table.Columns.Contains("consid")
                     End Sub)

        Assert.Equal(0, nItems)
        Assert.True(bColumns)
    End Sub

    <Fact>
    Public Sub ShowListsTheRangeForAllDoctors()
        Clinic()
        Dim frm As HMViewApps = OpenForm()
        Dim sIds As String = "", sNos As String = "", sHeader As String = ""

        RunForm(frm, Sub()
                         ShowRange(frm, Day1, Day1.AddDays(2))
                         sIds = AppIds(frm)
                         sNos = String.Join(",", Enumerable.Range(0, frm.DataGridView1.Rows.Count).Select(Function(i) frm.DataGridView1.Rows(i).Cells("rowid").Value.ToString()))
                         sHeader = frm.DataGridView1.Columns("rowid").HeaderText
                     End Sub)

        ' By doctor, then by time; the cancelled row and the rows outside the range are left out.
        Assert.Equal("13,12,11", sIds)
        ' The rowid column from getdataseq numbers the sorted rows 1, 2, 3.
        Assert.Equal("1,2,3", sNos)
        Assert.Equal("S.No.", sHeader)
        Assert.Equal("3", frm.tpatientcount.Text)
        ' Show saves its range in DLLModule for the next opening.
        Assert.Equal(Day1, DLLModule.mdatefm)
    End Sub

    <Fact>
    Public Sub DoctorFilterAndClear()
        Clinic()
        Dim frm As HMViewApps = OpenForm()
        Dim sPicked As String = "", sCleared As String = ""

        RunForm(frm, Sub()
                         frm.drname.SelectedValue = 1L
                         ShowRange(frm, Day1.AddDays(-1), Day1.AddDays(3))
                         sPicked = AppIds(frm)
                         frm.DrNameClr.PerformClick()
                         frm.cmdShowReport.PerformClick()
                         sCleared = AppIds(frm)
                     End Sub)

        ' Within one doctor, rows go by hour alone, not by date: 12 at 8, 11 at 9 and 15 at 10,
        ' even though 15 is on the earliest day.
        Assert.Equal("12,11,15", sPicked)
        ' With the filter cleared, both doctors return: the second doctor's 13 at 10 and 16 at 12,
        ' then Dr. Zed's three.
        Assert.Equal("13,16,12,11,15", sCleared)
    End Sub

    <Fact>
    Public Sub PreviewHeadsEachDoctorOnceOverItsRows()
        Clinic()
        ' Appointment 17 gives the second doctor two rows in range, so its heading must appear
        ' only once, above both rows.
        Appointment(17, Day1.AddDays(2), 2, "Dr. <Adam> & Co", 12)
        Dim frm As HMViewApps = OpenForm()
        Dim sHtml As String = "", sOpened As String = ""
        Dim preview As Form = Nothing

        RunForm(frm, Sub()
                         ShowRange(frm, Day1, Day1.AddDays(2))
                         ' The pickers move on without a Show: the register keeps the shown range.
                         frm.datefm.Value = Day1.AddDays(-10)
                         sHtml = RegisterHtml(frm)
                         ' The preview opens as a modal window, so the second step runs in that
                         ' window's loop and closes it.
                         frm.cmdPrvw.PerformClick()
                     End Sub,
                     Sub()
                         preview = Application.OpenForms("ShowHTMLRpt")
                         sOpened = CloseOthers(frm)
                     End Sub)

        Assert.Equal("ShowHTMLRpt ", sOpened)
        Assert.True(preview.IsDisposed)
        ' The heading shows the range that Show saved, Day1 to Day1+2, not the picker value that
        ' moved afterwards.
        Assert.Contains("Appointment Register : 2026-03-01 - 2026-03-03", sHtml)
        Assert.DoesNotContain("<Adam>", sHtml)
        Dim nAdam As Integer = sHtml.IndexOf("<h3>Dr. &lt;Adam&gt; &amp; Co</h3>")
        Dim nZed As Integer = sHtml.IndexOf("<h3>Dr. Zed</h3>")
        Assert.True(nAdam > 0 AndAlso nAdam = sHtml.LastIndexOf("<h3>Dr. &lt;Adam&gt; &amp; Co</h3>"))
        Assert.True(nZed > nAdam AndAlso nZed = sHtml.LastIndexOf("<h3>Dr. Zed</h3>"))
        ' Expected order: 13 and 17 under the second doctor's heading, at hours 10 and 12, then 12
        ' and 11 under Dr. Zed's, at hours 8 and 9.
        Dim rows As Integer() = {13, 17, 12, 11}.Select(Function(n) sHtml.IndexOf(">Patient " & n & "<")).ToArray()
        Assert.True(nAdam < rows(0) AndAlso rows(0) < rows(1) AndAlso rows(1) < nZed AndAlso nZed < rows(2) AndAlso rows(2) < rows(3), String.Join(",", rows))
    End Sub

    <Fact>
    Public Sub PreviewWithNoRowsOpensNoPreview()
        Clinic()
        Dim frm As HMViewApps = OpenForm()
        Dim sOpened As String = ""

        RunForm(frm, Sub()
                         ' No appointment falls ten or eleven days after Day1, so the grid is
                         ' empty.
                         ShowRange(frm, Day1.AddDays(10), Day1.AddDays(11))
                         frm.cmdPrvw.PerformClick()
                     End Sub,
                     Sub() sOpened = CloseOthers(frm))

        Assert.Equal("0", frm.tpatientcount.Text)
        Assert.DoesNotContain("ShowHTMLRpt", sOpened)
        ' Instead of a preview, the click leaves a message box open, which the second step finds
        ' and closes.
        Assert.Contains("MessageBox", sOpened)
    End Sub

    <Fact>
    Public Sub EnterMovesOnAndCloseCloses()
        Consultants("Dr. Zed")
        Dim frm As HMViewApps = OpenForm()
        Dim sFocus As String = "", bClosed As Boolean

        RunForm(frm, Sub()
                         ' Each focus change and key press gets its own step, so the message loop
                         ' handles it before the next tick.
                         frm.Activate()
                         frm.datefm.Focus()
                     End Sub,
                     Sub() SendKeys.Send("{ENTER}"),
                     Sub() sFocus = frm.ActiveControl.Name,
                     Sub()
                         frm.cmdExt.PerformClick()
                         bClosed = frm.IsDisposed
                     End Sub)

        ' Enter on datefm moved the focus to dateto.
        Assert.Equal("dateto", sFocus)
        Assert.True(bClosed)
    End Sub
End Class
