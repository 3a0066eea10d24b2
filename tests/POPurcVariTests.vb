Imports MySql.Data.MySqlClient

' Forms crash or hang Mono when tests run in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the jobs of the Purchase Variance screen through the form, against the erptest database
''' that stubs/mariadb.sh makes.
''' </summary>
Public Class POPurcVariTests
    ''' <summary>
    ''' Parameter folder under the temp directory; sStartupPath is set to its parent below, the same
    ''' parent-and-parameters layout that Main creates beside the program.
    ''' </summary>
    Shared ReadOnly sParmDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "popurcvari-tests", "parameters")

    ''' <summary>
    ''' Runs once before the first test: it sets the session values that the screen reads at Load
    ''' and reseeds both tables, so each run starts from the same rows.
    ''' </summary>
    Shared Sub New()
        sCompName = "Test Co"
        sUserId = "tester"
        sMenudesc = "Purchase Variance"
        sStartupPath = IO.Path.GetDirectoryName(sParmDir)
        sComponentPath = IO.Path.GetDirectoryName(GetType(POPurcVari).Assembly.Location)
        dsnCompType = "MYSQL"
        ' The commandinterceptors option makes MySql.Data pass each reader query through
        ' TsqlInterceptor, so the screen's ISNULL and CONVERT(...,112) text runs on MariaDB.
        dsnCompStr = "server=127.0.0.1;database=erptest;user id=erp;password=erp;sslmode=none;commandinterceptors=MODPOPURCVARI.TsqlInterceptor,TsqlStub"
        IO.Directory.CreateDirectory(sParmDir)
        ' The seeding connection drops the interceptor, because its deletes and inserts use no SQL
        ' Server forms.
        Using cn As New MySqlConnection(dsnCompStr.Replace(";commandinterceptors=MODPOPURCVARI.TsqlInterceptor,TsqlStub", ""))
            cn.Open()
            ' Worked case for 1 to 10 March: 1001 keeps 10, 12.5 and 1234.5, with the repeated
            ' 12.5 shown once; 1002 keeps only 8, since its rows flagged 1 or typed SAL are left
            ' out; 1003 keeps only 7, since 28 Feb 23:59 falls before the range and 10 Mar 23:59
            ' falls on its last day.
            Call New MySqlCommand("delete from ictran; delete from icitems;" &
                "insert into icitems values ('1001','Steel Bolt'),('1002','Copper Wire'),('1003','PVC Pipe'),('AB1','Brass Nut'),('AB2','Brass Cap');" &
                "insert into ictran values ('1001','PUR','2026-03-02',12.5,0),('1001','PUR','2026-03-03 14:00',10,0)," &
                "('1001','PUR','2026-03-05',12.5,null),('1001','PUR','2026-03-06',1234.5,0),('1002','PUR','2026-03-04',8,0)," &
                "('1002','PUR','2026-03-07',9,1),('1002','SAL','2026-03-07',15,0),('1003','PUR','2026-02-28 23:59',5,0)," &
                "('1003','PUR','2026-03-10 23:59',7,0),('0042','PUR','2026-04-01',3,0),('AB1','PUR','2026-04-01',4,0)," &
                "('AB1','PUR','2026-04-02',6,0),('AB2','PUR','2026-04-03',5,0)", cn).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Writes the parameter files and opens the screen, as the start does.</summary>
    Private Shared Function OpenScreen(ByVal sFrom As String, ByVal sTo As String) As POPurcVari
        ' The files are written before the form exists because the screen reads them at Load.
        IO.File.WriteAllText(IO.Path.Combine(sParmDir, "datefm.txt"), sFrom)
        IO.File.WriteAllText(IO.Path.Combine(sParmDir, "dateto.txt"), sTo)
        Dim frm As New POPurcVari
        ' DoEvents lets Load and the first paint finish before the test touches controls.
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Runs act on the first other window that opens, while a modal call runs, and
    ''' returns the window's form through the list.</summary>
    Private Shared Function WhenDialog(ByVal act As Action(Of Form)) As List(Of Form)
        ' The timer fills this list later, so callers read it only after their modal call returns.
        Dim seen As New List(Of Form)
        ' The modal loop keeps pumping messages, so this 300 ms timer still ticks while a dialog
        ' blocks the calling line.
        Dim tm As New Timer With {.Interval = 300}
        AddHandler tm.Tick, Sub()
                                ' The first visible window that is not the screen counts as the
                                ' dialog.
                                Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not TypeOf f Is POPurcVari AndAlso f.Visible)
                                If dlg IsNot Nothing Then
                                    ' The timer is disposed before act runs, so act runs only once
                                    ' even if act itself opens a window.
                                    tm.Dispose()
                                    seen.Add(dlg)
                                    act(dlg)
                                End If
                            End Sub
        tm.Start()
        Return seen
    End Function

    Private Shared Function Grid(ByVal frm As POPurcVari) As String
        ' Cells join with commas and rows with "|", skipping the grid's new-row line; a null cell
        ' becomes empty text, as in "2,1002,Copper Wire,8,,".
        Return String.Join("|", frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
    End Function

    <Fact>
    Public Sub OpenReadsTitleAndParameterDates()
        Using frm As POPurcVari = OpenScreen("2026-03-01", "2026-03-10")
            Dim sVersion As String = FileVersionInfo.GetVersionInfo(GetType(POPurcVari).Assembly.Location).FileVersion
            Assert.Equal("Purchase Variance @ Test Co (tester) Rel. " & sVersion, frm.Text)
            ' The from date is written dd/MMM/yyyy, so 2026-03-01 shows as 01/Mar/2026.
            Assert.Equal("01/Mar/2026", frm.datefm.Text)
            Assert.Equal(#3/10/2026#, frm.dateto.Value.Date)
        End Using
    End Sub

    <Fact>
    Public Sub ShowListsDistinctRatesPerItemAndSavesDates()
        ' The files start in January, so reading 2026-03-01 back afterwards shows that Show saved
        ' the range it was given.
        Using frm As POPurcVari = OpenScreen("2026-01-01", "2026-01-02")
            frm.datefm.Value = #3/1/2026#
            frm.dateto.Value = #3/10/2026#
            frm.cmdShowReport.PerformClick()
            Assert.Equal({"Ser", "ItemId", "ItemDescription", "Rate_1", "Rate_2", "Rate_3"},
                         frm.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
            ' Rates are listed in ascending order, one column per distinct rate, and shorter rows
            ' are left blank.
            Assert.Equal("1,1001,Steel Bolt,10,12.5,1234.5|2,1002,Copper Wire,8,,|3,1003,PVC Pipe,7,,", Grid(frm))
            Assert.True(frm.cmdPrnt.Enabled)
            Assert.Equal("2026-03-01", IO.File.ReadAllText(IO.Path.Combine(sParmDir, "datefm.txt")))

            frm.itemcdfm.Text = "1001"
            frm.cmdShowReport.PerformClick()
            Assert.Equal("1,1001,Steel Bolt,10,12.5,1234.5", Grid(frm))

            ' On 1 March alone, 1001 has no purchase, and exactly one window is expected, which
            ' the handler closes.
            frm.dateto.Value = #3/1/2026#
            Dim seen As List(Of Form) = WhenDialog(Sub(dlg) dlg.Close())
            frm.cmdShowReport.PerformClick()
            Assert.Single(seen)

            ' Item codes are kept as they are: letters and leading zeros neither merge nor change them.
            frm.itemcdfm.Text = ""
            ' The to date is moved before the from date, so the from date never passes the to date
            ' at any step.
            frm.dateto.Value = #4/30/2026#
            frm.datefm.Value = #4/1/2026#
            frm.cmdShowReport.PerformClick()
            ' 0042 has no icitems row and so gets an empty description, while AB1 and AB2 stay
            ' separate items.
            Assert.Equal("1,0042,,3,|2,AB1,Brass Nut,4,6|3,AB2,Brass Cap,5,", Grid(frm))
        End Using
    End Sub

    <Fact>
    Public Sub PrintShowsTheReportOfTheGrid()
        Using frm As POPurcVari = OpenScreen("2026-03-01", "2026-03-10")
            ' With no report shown yet, Print must open some window other than the report.
            Dim seen As List(Of Form) = WhenDialog(Sub(dlg) dlg.Close())
            frm.cmdPrnt.PerformClick()
            Assert.False(TypeOf seen.Single() Is ShowHTMLRpt)

            frm.cmdShowReport.PerformClick()
            seen = WhenDialog(Sub(dlg) dlg.Close())
            frm.cmdPrnt.PerformClick()
            Assert.IsType(Of ShowHTMLRpt)(seen.Single())
            ' ConvertToHtmlFile is private, so it is called through reflection to get the page
            ' text.
            Dim sHtml As String = GetType(POPurcVari).GetMethod("ConvertToHtmlFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)
            Assert.Contains("<h1>Test Co</center>", sHtml)
            Assert.Contains("Purchase Variance", sHtml)
            Assert.Contains("For the Period : 01/Mar/2026 - 10/Mar/2026", sHtml)
            Assert.Contains("'>Rate_3</td>", sHtml)
            Assert.Contains("'>Steel Bolt</td><td align='right' valign='top' style='border: solid 1px blue;'>10.00</td>", sHtml)
            ' Rates print with two decimals and a thousands separator: 1234.5 becomes 1,234.50.
            Assert.Contains(">12.50</td><td align='right' valign='top' style='border: solid 1px blue;'>1,234.50</td>", sHtml)
            ' 8 prints as 08.00, and an empty rate cell prints as &nbsp.
            Assert.Contains(">08.00</td><td align='right' valign='top' style='border: solid 1px blue;'>&nbsp</td>", sHtml)
        End Using
    End Sub

    ''' <summary>Hands a key press to the control as the message loop does before it dispatches it.</summary>
    Private Shared Function Press(ByVal ctl As Control, ByVal key As Keys) As Boolean
        ' &H100 is WM_KEYDOWN with the key in wParam; PreProcessMessage sends it through
        ' ProcessCmdKey, so HelpList's Enter and Escape handling runs as it would for a real key.
        Return ctl.PreProcessMessage(Message.Create(ctl.Handle, &H100, New IntPtr(key), IntPtr.Zero))
    End Function

    <Fact>
    Public Sub LookUpPutsThePickedCodeAndEscapeKeepsTheText()
        Using frm As POPurcVari = OpenScreen("2026-03-01", "2026-03-10")
            frm.itemcdfm.Text = "zz"
            ' Escape sets Cancel, so HelpShow hands back the current text "zz" unchanged.
            WhenDialog(Sub(dlg) Press(CType(dlg, HelpList).dgvHelp, Keys.Escape))
            frm.h_itemcdfm.PerformClick()
            Assert.Equal("zz", frm.itemcdfm.Text)

            WhenDialog(Sub(dlg)
                           Dim dgv As DataGridView = CType(dlg, HelpList).dgvHelp
                           ' In itemcode order, row 1 is 1002.
                           dgv.CurrentCell = dgv.Rows(1).Cells(0)
                           Press(dgv, Keys.Enter)
                       End Sub)
            ' F2 in the item box opens the look-up; OnKeyDown is protected, so it is reached
            ' through reflection.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(frm.itemcdfm, {New KeyEventArgs(Keys.F2)})
            Assert.Equal("1002", frm.itemcdfm.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EnterMovesOnResizeRecentresAndCloseCloses()
        ' Runs in the program's own message loop, as the start does: the {tab} that Enter sends needs
        ' it, and goes to the active window.
        Dim frm As New POPurcVari
        ' Holds the active control after each Enter step, in order.
        Dim after As New List(Of Control)
        Dim rect As Drawing.Rectangle
        Dim nTick As Integer = 0
        Dim nStep As Integer = 0
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                nTick += 1
                                ' Steps wait until the screen is the active window, but after 25
                                ' ticks (about 5 s) they go on anyway.
                                If Form.ActiveForm IsNot frm AndAlso nTick < 25 Then Exit Sub
                                ' Records where focus went after the previous step's Enter.
                                If nStep > 0 Then after.Add(frm.ActiveControl)
                                nStep += 1
                                Select Case nStep
                                    Case 1
                                        frm.itemcdfm.Focus()
                                        Press(frm.itemcdfm, Keys.Enter)
                                    Case 2
                                        frm.datefm.Focus()
                                        Press(frm.datefm, Keys.Enter)
                                    Case Else
                                        tm.Dispose()
                                        ' After the resize the screen is expected to recentre: on
                                        ' a 1920 by 1040 working area at 0,0, Left would be (1920
                                        ' - 500) \ 2 = 710.
                                        frm.Size = New Drawing.Size(500, 300)
                                        rect = Screen.FromControl(frm).WorkingArea
                                        frm.cmdExt.PerformClick()
                                End Select
                            End Sub
        tm.Start()
        ' Run returns only once cmdExt has closed the form, so the asserts below see the final
        ' state.
        Application.Run(frm)
        Assert.Equal(New Control() {frm.datefm, frm.dateto}, after)
        Assert.Equal(rect.Left + (rect.Width - 500) \ 2, frm.Left, 1)
        Assert.Equal(rect.Top + (rect.Height - 300) \ 2, frm.Top, 1)
        Assert.True(frm.IsDisposed)
    End Sub
End Class
