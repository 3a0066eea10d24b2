''' <summary>
''' Session values that the start sets and the screens read, and the shared data access and look-up.
''' </summary>
Public Module ModPublic
    Public sCompName As String = ""
    Public sUserId As String = ""
    Public sAccess As String = ""
    Public sMenudesc As String = ""
    Public sStartupPath As String = ""
    Public sComponentPath As String = ""
    Public dsnCompType As String = ""
    Public dsnCompStr As String = ""
    ' The report range; the parameter files replace these at Load when present.
    Public mdatefm As Date = Today
    Public mdateto As Date = Today
    Public sDTDefaultFMT As String = "dd/MMM/yyyy"
    Public sDtFormatMMM As String = "dd/MMM/yyyy"
    ' Saved to the parameter files and read back with CDate, so it must parse in any culture.
    Public sDtQuery As String = "yyyy-MM-dd"
    ' Compared with convert(varchar(8),date,112) text.
    Public sdtqueryiso As String = "yyyyMMdd"

    ''' <summary>
    ''' Runs a query on the company database: "MYSQL" goes through MySql.Data, any other type
    ''' through SQL Server's client.
    ''' </summary>
    Public Function getdataseq(ByVal sDsnType As String, ByVal sDsnStr As String, ByVal sQuery As String) As DataTable
        getdataseq = New DataTable
        If UCase(sDsnType) = "MYSQL" Then
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(sQuery, sDsnStr)
                da.Fill(getdataseq)
            End Using
        Else
            Using da As New SqlClient.SqlDataAdapter(sQuery, sDsnStr)
                da.Fill(getdataseq)
            End Using
        End If
    End Function

    ''' <summary>
    ''' Lists the items and returns the sRetField column of the row picked (double-click or Enter);
    ''' closed without a pick, it returns sCurValue unchanged.
    ''' </summary>
    Public Function HelpShow(ByVal sHelpId As String, ByVal sCallForm As String, ByVal sCurValue As String, ByVal sRetField As String, ByVal sCondition As String) As String
        HelpShow = sCurValue
        Using frm As New HelpList
            frm.dgvHelp.DataSource = getdataseq(dsnCompType, dsnCompStr, "select itemcode,itemdesc from icitems order by itemcode")
            If frm.ShowDialog() = DialogResult.OK Then
                HelpShow = frm.dgvHelp.CurrentRow.Cells(sRetField).Value.ToString
            End If
        End Using
    End Function
End Module
