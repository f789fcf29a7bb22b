' Exposes to COM a converter that loads an ADO recordset into a DataTable, drops one column, and
' writes the table to a temporary XML file whose path it returns. A separate method pumps the
' Windows message queue for the caller.
Imports System
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data
Imports System.Windows.Forms

<ComClass(RecordsetToDatasetXML.ClassId, RecordsetToDatasetXML.InterfaceId, RecordsetToDatasetXML.EventsId)> _
Public Class RecordsetToDatasetXML

    ' ------------------------------------------------------------------------------
    ' Constructor
    ' ------------------------------------------------------------------------------
#Region "Construction"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

    ''' <summary>
    ''' The GUIDs of the ComClass attribute; changing them breaks COM clients
    ''' that are already registered.
    ''' </summary>
    Public Const ClassId As String = "0038b6bc-f954-48d6-b883-25f26c17bb37"
    Public Const InterfaceId As String = "a55b616d-a28d-4301-82e3-dd30bcaec2ff"
    Public Const EventsId As String = "aa274cb0-b465-46d7-bb10-da31a3a5b943"

    ' ------------------------------------------------------------------------------
    ' PUBLIC METHODS
    ' ------------------------------------------------------------------------------
#Region "Public Methods"

    Public Function GetDatasetXMLFile(ByVal adoRecordset As Object) As String

        ' A missing recordset yields an empty string rather than a path, so callers must check
        ' before opening a file.
        If (adoRecordset Is Nothing) Then
            Return String.Empty
        Else

            Using dt As DataTable = New DataTable("recordset")

                Using da As OleDbDataAdapter = New OleDbDataAdapter()
                    ' AddWithKey also copies primary key information, so the written schema keeps
                    ' key constraints.
                    da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    ' This Fill overload reads an ADO Recordset or Record object.
                    da.Fill(dt, adoRecordset)
                End Using


                ' Omit unwanted column
                dt.Columns.Remove("L_o_t_o_w_a_r_e_V_i_s_i_b_l_e_F_i_e_l_d_F_l_a_g")

                ' Create XML representation of DataTable
                Dim xmlFileName As String = My.Computer.FileSystem.GetTempFileName()

                ' WriteSchema embeds the XSD so column types survive reloading.
                dt.WriteXml(xmlFileName, XmlWriteMode.WriteSchema)

                ' The temporary file is left on disk; the caller owns deleting it.
                Return xmlFileName

            End Using

        End If

    End Function


    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

#End Region

End Class
