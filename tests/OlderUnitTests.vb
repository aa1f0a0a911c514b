Public Class OlderUnitTests
    ''' <summary>A PMD47B's dump has the same layout as the sample image, with byte 0 = 2.</summary>
    <Fact>
    Sub ReadAPMD47B()
        Dim t As basMainTable.NewMiddleFile1_tbl = Sample.Table()
        t.LatestSetting.ManagementData.EEPROMVersion(0) = 2
        Dim dump As Byte() = Sample.Image(t)
        Using unit As New Sample.Unit(dump)
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(True)
                        frm.Show()
                        UiThread.Pump()
                        UiThread.Answer("OK")
                        UiThread.Answer("OK")
                        With frm.MaintenacePanel
                            .cboConnectPoint.SelectedItem = Briveto.Core.My.Resources.ID_COMBO_CP_PMD47B
                            .cboWork.SelectedItem = Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_GET_PMD47AB
                            .btnExecute.PerformClick()
                        End With
                        UiThread.Pump()
                        Assert.Equal(0, UiThread.Pending)
                        Assert.Equal(dump, File.ReadAllBytes(Newest("pmd47b_r*.bin")))
                        Dim csv As String = File.ReadAllText(Newest(Date.Today.ToString("yyyy-MM-dd") & "_history*.csv"), Text.Encoding.GetEncoding(932))
                        Assert.Contains("2024/10/03,103,23,303", csv)
                        Assert.Contains("2024年05月,5000,500,2500", csv)
                    End Using
                End Sub)
        End Using
    End Sub
End Class
