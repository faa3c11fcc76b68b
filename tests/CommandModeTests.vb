Public Class CommandModeTests

    <Fact>
    Public Sub DiscoverShowsModelSerialAndVersion()
        Using link As New RadioHarness()
            Assert.True(link.Discover())
            Assert.Equal("RV-M7", link.Form.ModelNumBox.Text)
            Assert.Equal("1804517", link.Form.SerialBox.Text)
            Assert.Equal("D40", link.Form.VersionBox.Text)
        End Using
    End Sub

End Class
