Public Class RecordsetToDatasetXMLTests

    <Fact>
    Public Sub DoEventsRunsPendingMessages()
        Dim ran As Boolean = False
        Using f As Form = New Form()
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

End Class
