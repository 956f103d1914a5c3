Public Class StartTests
    <Fact>
    Public Sub MenuFormIsCreated()
        Using F As New Formmenu
            Assert.Equal("自治会会計", F.LBTitle.Text)
        End Using
    End Sub
End Class
