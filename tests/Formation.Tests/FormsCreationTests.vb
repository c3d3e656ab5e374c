Imports FormsCreation

' Forms Creation (018). Its calculation, summary, condition, PDF and CSV rules live in classes
' that hold WPF controls (FormClass, ItemClass, Summary.Output via Themes.ToastMessage), which Mono
' cannot load; what runs without WPF is the media payload that MainView uploads.
<TestFixture>
Public Class FormsCreationMediaTests

    <Test>
    Public Sub EmbeddedPayloadIsDecodedFromBase64()
        ' MainView strips the <M|e|D|1|A> markers and keeps the base64 text between them.
        Dim payload = "image/png;base64,0,<M|e|D|1|A>AQID<M|e|D|1|A>".Split(","c)(2).Replace("<M|e|D|1|A>", "")
        Dim media As New MediaElement With {.Base64String = payload, .MediaType = MediaElement.MType.Photo}
        Assert.AreEqual(New Byte() {1, 2, 3}, media.Bytee)
    End Sub

    <Test>
    Public Sub LocalFilePayloadIsReadFromDisk()
        Dim path = IO.Path.GetTempFileName()
        Try
            IO.File.WriteAllBytes(path, New Byte() {9, 8})
            Assert.AreEqual(New Byte() {9, 8}, New MediaElement With {.Base64String = path}.Bytee)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Test>
    Public Sub BrokenPayloadThrows()
        Assert.Throws(Of FormatException)(Function() New MediaElement With {.Base64String = "not base64!"}.Bytee)
    End Sub
End Class
