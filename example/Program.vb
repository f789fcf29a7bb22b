' Does what a COM client does.
Module Program
    Sub Main(ByVal args As String())
        Dim rs As Object = CreateObject("ADODB.Recordset")
        rs.Columns.Add("ID", GetType(Integer))
        rs.Columns.Add("Name", GetType(String))
        rs.Columns.Add("L_o_t_o_w_a_r_e_V_i_s_i_b_l_e_F_i_e_l_d_F_l_a_g", GetType(Boolean))
        rs.PrimaryKey = New DataColumn() {rs.Columns("ID")}
        ' Each argument becomes one row with ID i + 1, so arguments "a" and "b" give rows 1 and 2,
        ' both with the flag set.
        For i As Integer = 0 To args.Length - 1
            rs.Rows.Add(i + 1, args(i), True)
        Next

        Dim bridge As Object = CreateObject("DotNetBridge.RecordsetToDatasetXML")
        Dim xmlFileName As String = bridge.GetDatasetXMLFile(rs)
        Console.WriteLine(IO.File.ReadAllText(xmlFileName))
        ' The caller owns the returned file and deletes it once printed.
        IO.File.Delete(xmlFileName)
        bridge.DoEvents()
    End Sub
End Module
