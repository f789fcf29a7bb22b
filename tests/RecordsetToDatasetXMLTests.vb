''' <summary>
''' Tests the bridge's two calls: DoEvents must run messages queued to a window, and
''' GetDatasetXMLFile must return an empty string for Nothing or write an XML file that reads back
''' into a DataTable.
''' </summary>
Public Class RecordsetToDatasetXMLTests

    <Fact>
    Public Sub DoEventsRunsPendingMessages()
        Dim ran As Boolean = False
        Using f As Form = New Form()
            ' Reading Handle creates the window, so BeginInvoke has a message queue to post to
            ' before DoEvents runs.
            Dim handle As IntPtr = f.Handle
            f.BeginInvoke(New MethodInvoker(Sub() ran = True))
            Call New RecordsetToDatasetXML().DoEvents()
        End Using
        Assert.True(ran)
    End Sub

    <Fact>
    Public Sub NothingGivesEmptyString()
        Assert.Equal(String.Empty, New RecordsetToDatasetXML().GetDatasetXMLFile(Nothing))
    End Sub

    <Fact>
    Public Sub FileHoldsKeyAndRowsWithoutFlag()
        Dim rs As ADODB.Recordset = New ADODB.Recordset()
        rs.Columns.Add("ID", GetType(Integer))
        rs.Columns.Add("Name", GetType(String))
        rs.Columns.Add("L_o_t_o_w_a_r_e_V_i_s_i_b_l_e_F_i_e_l_d_F_l_a_g", GetType(Boolean))
        rs.PrimaryKey = New DataColumn() {rs.Columns("ID")}
        rs.Rows.Add(1, "Ada", True)
        rs.Rows.Add(2, "Grace", False)

        Dim xmlFileName As String = New RecordsetToDatasetXML().GetDatasetXMLFile(rs)
        Dim dt As DataTable = New DataTable()
        dt.ReadXml(xmlFileName)
        IO.File.Delete(xmlFileName)

        ' The flag column is dropped, while the ID key and both rows survive.
        Assert.Equal({"ID", "Name"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal("ID", dt.PrimaryKey.Single().ColumnName)
        Assert.Equal("Grace", dt.Rows.Find(2)("Name"))
    End Sub

End Class
