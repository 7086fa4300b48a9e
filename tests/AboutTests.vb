''' <summary>
''' Opens the component's credits through About, then, from a timer, reads the open message box's
''' text by reflection and closes the box before checking how the credits begin.
''' </summary>
Public Class AboutTests
    <Fact>
    Public Sub AboutShowsTheCreditsInAMessageBox()
        Dim text As String = Nothing
        WhileOpen(AddressOf New FileOpenEx.FileOpenEx().About,
            Sub(box)
                ' Mono's message box keeps its text in this field.
                text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                box.Close()
            End Sub)
        Assert.StartsWith("FileOpenEx Created By J. Doe", text)
    End Sub
End Class
