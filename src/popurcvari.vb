' A purchase-variance form. The user picks a date range and, optionally, one item code. The report
' button runs three queries against purchase transactions and puts each item on one grid row, with
' its distinct purchase rates spread across Rate_n columns. The print button turns that grid into
' an HTML table and shows it in a modal browser dialog. The last-used dates are kept between
' sessions in two text files under the startup path's parameters folder; they are read on load and
' rewritten on each report run. Printing reads only the grid, so it reflects whatever the last
' report run produced.
Imports System
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Text
Imports MySql.Data.MySqlClient

Public Class POPurcVari
    ''' <summary>
    ''' Load guard: Load's body runs only while this is 0 or less, and the first pass sets it to 1.
    ''' </summary>
    Dim ActiInit As Integer = 0
    Dim misErrors As VariantType
    ''' <summary>
    ''' Shared SQL buffer that each query in cmdShowReport rebuilds from scratch; ConvertToHtmlFile
    ''' also overwrites it.
    ''' </summary>
    Dim mQuery As String
    Dim mErrMessage As String
    Private AlowAdd As Boolean
    Private AlowEdt As Boolean
    Private AlowDel As Boolean
    Private AlowPrnt As Boolean

    ''' <summary>
    ''' Holds the first query's item and rate rows, which drive the grid fill loop.
    ''' </summary>
    Dim dtTable As DataTable

    ''' <summary>
    ''' Turns Enter into Tab for text boxes, combo boxes and date pickers, so Enter moves focus to
    ''' the next control. The type name is upper-cased on both sides, so the match ignores case.
    ''' Other controls get normal Enter handling from the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Dim KeyCode As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.GetType().Name.Trim().ToUpper()
                    Case "TextBox".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True
                End Select
            Case Else
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Recenters the form in the working area of its current screen each time its size changes. For
    ''' example, a 600-high form on a 1040-high area starting at 0 gets Top = 520 - 300 = 220.
    ''' </summary>
    Private Sub POPurcVari_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim rect As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.Top = rect.Top + ((rect.Height / 2) - (Me.Height / 2))
        Me.Left = rect.Left + ((rect.Width / 2) - (Me.Width / 2))
    End Sub

    Private Sub POPurcVari_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ActiInit <= 0 Then
            ActiInit = 1
        Else
            Exit Sub
        End If

        Dim sFilename As String
        Dim sAvailVersion As String = ""
        ' The caption's version comes from a DLL named after this assembly in sComponentPath. If
        ' that file is absent, the caption ends with an empty release string.
        sFilename = Me.GetType.Assembly.GetName.Name
        sFilename = sFilename & ".dll"
        If IO.File.Exists(sComponentPath & "\" & sFilename) Then
            Dim fvi = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & sFilename)
            sAvailVersion = fvi.FileVersion.ToString
        End If
        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ")" & " Rel. " & sAvailVersion

        ' sAccess is read as a positional flag string: characters 1 to 4 grant add, edit, delete
        ' and print, each only when it is "1". For example, "1101" allows everything but delete.
        AlowAdd = Mid$(sAccess, 1, 1) = "1"
        AlowEdt = Mid$(sAccess, 2, 1) = "1"
        AlowDel = Mid$(sAccess, 3, 1) = "1"
        AlowPrnt = Mid$(sAccess, 4, 1) = "1"

        ' Errors while reading the saved dates are ignored, so mdatefm and mdateto keep whatever
        ' values they held before.
        On Error Resume Next
        If IO.File.Exists(sStartupPath & "\parameters\datefm.txt") Then
            mdatefm = IO.File.ReadAllText(sStartupPath & "\parameters\datefm.txt")
        End If
        If IO.File.Exists(sStartupPath & "\parameters\dateto.txt") Then
            mdateto = IO.File.ReadAllText(sStartupPath & "\parameters\dateto.txt")
        End If
        On Error GoTo 0

        datefm.Format = DateTimePickerFormat.Custom
        datefm.CustomFormat = sDTDefaultFMT
        datefm.Value = CDate(Format$(mdatefm, sDTDefaultFMT))
        dateto.Format = DateTimePickerFormat.Custom
        dateto.CustomFormat = sDTDefaultFMT
        dateto.Value = CDate(Format$(mdateto, sDTDefaultFMT))
    End Sub

    Private Sub h_itemcdfm_Click(sender As Object, e As EventArgs) Handles h_itemcdfm.Click
        itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", "")
        itemcdfm.Focus()
    End Sub

    Private Sub itemcdfm_KeyDown(sender As Object, e As KeyEventArgs) Handles itemcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", "")
            itemcdfm.Focus()
        End If
    End Sub

    Private Sub cmdShowReport_Click(sender As Object, e As EventArgs) Handles cmdShowReport.Click
        ' The picked dates are written back to the same parameter files that Load reads, so the
        ' next session opens on this range; write failures are ignored.
        mdatefm = Format$(datefm.Value, sDTDefaultFMT)
        mdateto = Format$(dateto.Value, sDTDefaultFMT)
        On Error Resume Next
        IO.File.WriteAllText(sStartupPath & "\parameters\datefm.txt", Format$(mdatefm, sDtQuery))
        IO.File.WriteAllText(sStartupPath & "\parameters\dateto.txt", Format$(mdateto, sDtQuery))
        On Error GoTo 0

        misErrors = Nothing
        If misErrors > 0 Then
            Exit Sub
        End If
        Me.Cursor = Cursors.Arrow

        ' Query 1 returns one row per distinct item, description and rate among purchase ('PUR')
        ' transactions that are not cancelled. It is ordered by item code so each item's rates
        ' come out together, lowest rate first.
        mQuery = "select distinct a.itemcode,b.itemdesc,isnull(a.rate,0) as rate "
        mQuery += "from ictran a left join icitems b on b.itemcode=a.itemcode "
        mQuery += "where isnull(a.iscancel,0)<=0 and a.vochtype='PUR' "
        ' vochdate is converted with style 112 to an eight-digit yyyymmdd string and compared as
        ' text, so the bounds must be in the same form for BETWEEN to order correctly. Both bounds
        ' are inclusive.
        mQuery += "and convert(varchar(8),a.vochdate,112) between '" & Format(mdatefm, sdtqueryiso) & "' and '" & Format(mdateto, sdtqueryiso) & "' "
        ' Len returns a number that is used here as a Boolean, so any non-blank item code adds the
        ' filter. Quotes are doubled so that a code like O'B stays inside the SQL literal.
        If Len(Trim(itemcdfm.Text)) Then
            mQuery += "and a.itemcode='" & Replace(itemcdfm.Text, "'", "''") & "'  "
        End If
        mQuery += "order by 1,2,3 "
        dtTable = getdataseq(dsnCompType, dsnCompStr, mQuery)
        If Not dtTable.Rows.Count > 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("No record could be extracted, please check criteria!")
            Exit Sub
        End If

        ' Query 2 counts distinct rates per item over the same filter and takes the largest count,
        ' which sets how many Rate_n columns the grid needs. If it returns no row or NULL, maxcols
        ' stays 0.
        Dim maxcols As Integer = 0
        mQuery = "select max(dt1.cnt) as maxcols from ("
        mQuery += "select dt.itemcode,count(dt.rate) as cnt "
        mQuery += "from ("
        mQuery += "select distinct a.itemcode,b.itemdesc,isnull(a.rate,0) as rate "
        mQuery += "from ictran a left join icitems b on b.itemcode=a.itemcode "
        mQuery += "where isnull(a.iscancel,0)<=0 and a.vochtype='PUR' "
        mQuery += "and convert(varchar(8),a.vochdate,112) between '" & Format(mdatefm, sdtqueryiso) & "' and '" & Format(mdateto, sdtqueryiso) & "' "
        If Len(Trim(itemcdfm.Text)) Then
            mQuery += "and a.itemcode='" & Replace(itemcdfm.Text, "'", "''") & "'  "
        End If
        mQuery += ") dt "
        mQuery += "group by dt.itemcode "
        mQuery += ") dt1 "
        Dim grsdt As DataTable = getdataseq(dsnCompType, dsnCompStr, mQuery)
        If Not grsdt.Rows.Count > 0 Then
        Else
            If IsDBNull(grsdt.Rows(0)("maxcols")) Then
            Else
                maxcols = Val(grsdt.Rows(0)("maxcols"))
            End If
        End If

        ' Query 3 counts distinct item codes. This gives the number of grid rows to create in
        ' advance, because the fill loop below writes into existing rows by index.
        Dim gridrec As Integer = 0
        mQuery = "select distinct a.itemcode "
        mQuery += "from ictran a left join icitems b on b.itemcode=a.itemcode "
        mQuery += "where isnull(a.iscancel,0)<=0 and a.vochtype='PUR' "
        mQuery += "and convert(varchar(8),a.vochdate,112) between '" & Format(mdatefm, sdtqueryiso) & "' and '" & Format(mdateto, sdtqueryiso) & "' "
        If Len(Trim(itemcdfm.Text)) Then
            mQuery += "and a.itemcode='" & Replace(itemcdfm.Text, "'", "''") & "'  "
        End If
        Dim grsdt1 As DataTable = getdataseq(dsnCompType, dsnCompStr, mQuery)
        If Not grsdt1.Rows.Count > 0 Then
        Else
            gridrec = grsdt1.Rows.Count
        End If

        DataGridView1.ReadOnly = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
        DataGridView1.Rows.Clear()

        Dim recctr As Integer = 0
        Dim inscols As Integer = 0
        Dim rowcnt As Integer = 3

        ' The grid gets three fixed columns plus one per rate. Str puts a leading space before
        ' positive numbers, hence the Trim when naming Rate_1, Rate_2 and so on.
        DataGridView1.ColumnCount = maxcols + 3
        DataGridView1.Columns(0).Name = "Ser"
        DataGridView1.Columns(0).Width = 40
        DataGridView1.Columns(0).HeaderText = "Ser"
        DataGridView1.Columns(1).Name = "ItemID"
        DataGridView1.Columns(1).Width = 80
        DataGridView1.Columns(1).HeaderText = "ItemId"
        DataGridView1.Columns(2).Name = "ItemName"
        DataGridView1.Columns(2).Width = 200
        DataGridView1.Columns(2).HeaderText = "ItemDescription"
        For i As Integer = 1 To maxcols
            DataGridView1.Columns(i + 2).Name = "Rate_" & Trim(Str(i))
            DataGridView1.Columns(i + 2).HeaderText = "Rate_" & Trim(Str(i))
            DataGridView1.Columns(i + 2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(i + 2).Width = 50
        Next

        For i As Integer = 1 To gridrec
            DataGridView1.Rows.Add()
        Next

        ' recctr starts at -1 so the first data row always opens grid row 0. For example, rows
        ' (A,10), (A,12), (B,8) give maxcols 2 and two grid rows: A with Ser 1, Rate_1 10 and
        ' Rate_2 12, then B with Ser 2, Rate_1 8 and Rate_2 left empty.
        recctr = -1
        Dim slitmser As Integer = 0
        Dim curitmid As String = ""
        For i As Integer = 0 To dtTable.Rows.Count - 1
            ' A new row starts whenever itemcode changes. Later rates of the same item fill the
            ' next column to the right.
            If recctr < 0 OrElse Not dtTable.Rows(i)("itemcode").ToString = curitmid Then
                curitmid = dtTable.Rows(i)("itemcode").ToString
                ' DoEvents lets the form repaint and respond while long result sets are copied
                ' into the grid.
                Application.DoEvents()
                slitmser = slitmser + 1
                recctr = recctr + 1
                DataGridView1.Rows(recctr).Cells(0).Value = slitmser
                DataGridView1.Rows(recctr).Cells(1).Value = curitmid
                DataGridView1.Rows(recctr).Cells(2).Value = dtTable.Rows(i)("itemdesc")
                DataGridView1.Rows(recctr).Cells(3).Value = Val(dtTable.Rows(i)("rate"))
                inscols = 3
            Else
                inscols = inscols + 1
                DataGridView1.Rows(recctr).Cells(inscols).Value = Val(dtTable.Rows(i)("rate"))
            End If
        Next
        Application.DoEvents()
        Me.Cursor = Cursors.Default

        If Not DataGridView1.RowCount > 0 Then
            MsgBox("No record could be extracted, please check criteria!")
            Exit Sub
        End If
        ' Print is enabled only once the grid holds rows.
        If DataGridView1.RowCount > 0 Then
            cmdPrnt.Enabled = True
        Else
            cmdPrnt.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Preview and print both pass a destination that RefrPrnt handles the same way.
    ''' </summary>
    Private Sub cmdPrvw_Click(sender As Object, e As EventArgs)
        RefrPrnt(1)
    End Sub

    Private Sub cmdPrnt_Click(sender As Object, e As EventArgs) Handles cmdPrnt.Click
        RefrPrnt(2)
    End Sub

    ''' <summary>
    ''' Builds the HTML from the grid and shows it modally in a ShowHTMLRpt browser. Destinations
    ''' other than 1 or 2 do nothing, and an empty grid gets a message instead.
    ''' </summary>
    Private Sub RefrPrnt(destout As Integer)
        misErrors = Nothing
        If misErrors > 0 Then
        ElseIf DataGridView1.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
        ElseIf destout = 1 Or destout = 2 Then

            Me.Cursor = Cursors.Default

            Dim strbhtml As String = ConvertToHtmlFile()
            Me.Cursor = Cursors.Default
            Dim frmx As New ShowHTMLRpt
            With frmx
                .WebBrowser1.DocumentText = strbhtml
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Renders the grid as an HTML page. A heading gives the company name, the report title and the
    ''' picker dates in the sDtFormatMMM format. One bordered table follows: its header row holds
    ''' the grid's column header texts and its body mirrors the grid cell by cell.
    ''' </summary>
    Private Function ConvertToHtmlFile() As String
        Dim strbhtml As New System.Text.StringBuilder()
        strbhtml.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        strbhtml.Append("<head>")
        strbhtml.Append("<title>")
        strbhtml.Append("</title>")
        strbhtml.Append("<style>")
        strbhtml.Append("p.ex1 {")
        strbhtml.Append("padding-bottom: 25px;")
        strbhtml.Append("}")
        strbhtml.Append("</style>")
        strbhtml.Append("</head>")
        strbhtml.Append("<body>")
        strbhtml.Append("<br />")

        strbhtml.Append("<center><h1>" & sCompName & "</center></h1>")
        strbhtml.Append("<center><h3>Purchase Variance</center></h3>")
        strbhtml.Append("<center><h3>" & "For the Period : " & Format(datefm.Value, sDtFormatMMM) & " - " & Format(dateto.Value, sDtFormatMMM) & "</center></h3>")
        strbhtml.Append("<br />")

        mQuery = "select dt.itemcode,y.itemdesc,"
        mQuery += "sum(isnull(dt.purqty,0)) as purqty,sum(isnull(dt.prtqty,0)) as prtqty,"
        mQuery += "sum(isnull(dt.netpur,0)) as netpur,"

        Dim textcols As String = "SER,ITEMID,ITEMNAME"

        strbhtml.Append("<p class='ex1'>")
        strbhtml.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        strbhtml.Append("style='border: solid 1px blue; font-size: x-small;'>")
        strbhtml.Append("<tr align='center' valign='top'>")
        For j As Integer = 0 To DataGridView1.Columns.Count - 1
            strbhtml.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
            strbhtml.Append(DataGridView1.Columns(j).HeaderText)
            strbhtml.Append("</td>")
        Next
        strbhtml.Append("</tr>")
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            strbhtml.Append("<tr align='left' valign='top'>")
            For j As Integer = 0 To DataGridView1.Columns.Count - 1
                ' This is a substring test against the upper-cased column name. "RATE_n" does not
                ' appear in textcols, so rate columns take the numeric branch.
                If textcols.Contains(DataGridView1.Columns(j).Name.ToUpper) Then
                    strbhtml.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                    ' Blank cells, including rate columns for which an item has no rate, get a
                    ' non-breaking space so the bordered cell still draws.
                    If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Then
                        strbhtml.Append("&nbsp")
                    ElseIf Len(Trim(DataGridView1.Rows(i).Cells(j).Value)) <= 0 Then
                        strbhtml.Append("&nbsp")
                    Else
                        strbhtml.Append(DataGridView1.Rows(i).Cells(j).Value)
                    End If
                    strbhtml.Append("</td>")
                Else
                    strbhtml.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                    If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Then
                        strbhtml.Append("&nbsp")
                    ElseIf Len(Trim(DataGridView1.Rows(i).Cells(j).Value)) <= 0 Then
                        strbhtml.Append("&nbsp")
                    Else
                        ' Rates are shown with thousands separators, two decimals and at least two
                        ' integer digits; for example, 1234.5 becomes 1,234.50 and 5 becomes
                        ' 05.00.
                        strbhtml.Append(Format(Val(DataGridView1.Rows(i).Cells(j).Value), "#,#00.00"))
                    End If
                    strbhtml.Append("</td>")
                End If
            Next
            strbhtml.Append("</tr>")
        Next

        strbhtml.Append("</table>")
        strbhtml.Append("</p>")
        strbhtml.Append("</body>")
        strbhtml.Append("</html>")
        ConvertToHtmlFile = strbhtml.ToString()
    End Function

    ''' <summary>
    ''' Restores the default cursor when the form is disposed.
    ''' </summary>
    Private Sub POPurcVari_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub


End Class
