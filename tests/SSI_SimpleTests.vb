' Drives the real form SSI_Simple on the stand-in of ERMA_SSI.DLL (stubs/), with a card file that
' each test writes, and reads what its boxes show.
Public Class SSI_SimpleTests
	Implements IDisposable

	''' <summary>
	''' GetTempFileName creates an empty file with a unique name, and xUnit builds a new instance
	''' for each test, so no two tests share a card file.
	''' </summary>
	Private ReadOnly CardFile As String = Path.GetTempFileName()
	Private ReadOnly Forms As New List(Of SSI_Simple)
	' Closes each error box that the form opens, counting them, so that no box hangs the run.
	Private WithEvents BoxCloser As New Timer With {.Interval = 50, .Enabled = True}
	Private ErrorBoxes As Integer

	Public Sub New()
		' This is set for the whole process, so it points at whichever test instance was built
		' most recently.
		Environment.SetEnvironmentVariable("ERMA_SSI_CARD", CardFile)
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		BoxCloser.Dispose()
		' Forms that a test already closed are disposed and are skipped here.
		For Each Form As SSI_Simple In Forms
			If Not Form.IsDisposed Then Form.Close()
		Next
		' File.Delete does not throw when the file is missing, which matters after the test that
		' deletes it.
		File.Delete(CardFile)
	End Sub

	Private Sub BoxCloser_Tick(sender As Object, e As EventArgs) Handles BoxCloser.Tick
		' The list is copied first because closing a form changes Application.OpenForms during the
		' loop.
		For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
			If Box.Text = "Error" Then
				ErrorBoxes += 1
				Box.Close()
			End If
		Next
	End Sub

	''' <summary>
	''' Runs the message loop on this thread. The form's events and BoxCloser's ticks only fire
	''' while this runs, so every wait in a test goes through it.
	''' </summary>
	Private Sub Pump(Milliseconds As Integer)
		Dim Until As Date = Date.Now.AddMilliseconds(Milliseconds)
		Do While Date.Now < Until
			Application.DoEvents()
			Threading.Thread.Sleep(10)
		Loop
	End Sub

	Private Function Open() As SSI_Simple
		Dim Form As New SSI_Simple
		Forms.Add(Form)
		Form.Show()
		Pump(1000)
		Return Form
	End Function

	<Fact>
	Public Sub StartUpShowsTheLatestReadingOfEachEncoder()
		File.WriteAllText(CardFile, "1 12 13 5:100 6:200" & vbLf & "2 0 13 0:7 0:9" & vbLf)
		Dim Form As SSI_Simple = Open()
		Assert.Equal({" 6", " 200", "", " 9"}, {Form.EditMt1.Text, Form.EditSt1.Text, Form.EditMt2.Text, Form.EditSt2.Text})
	End Sub

	<Fact>
	Public Sub StartUpWithoutCardShowsInitFailed()
		' Startup without a card file must raise exactly one error box and leave every box showing
		' the failure.
		File.Delete(CardFile)
		Dim Form As SSI_Simple = Open()
		Assert.Equal(1, ErrorBoxes)
		Assert.Equal({"Init", "failed!", "Init", "failed!"}, {Form.EditMt1.Text, Form.EditSt1.Text, Form.EditMt2.Text, Form.EditSt2.Text})
		Assert.False(Form.ButtonConfig.Enabled)
	End Sub

	<Fact>
	Public Sub UnpluggingAndPluggingAnEncoderIsShown()
		File.WriteAllText(CardFile, "1 12 13 5:100")
		Dim Form As SSI_Simple = Open()
		' The second Pump gives the open form time to notice that the file changed.
		File.WriteAllText(CardFile, "")
		Pump(1000)
		Assert.Equal({"No", "encoder!"}, {Form.EditMt1.Text, Form.EditSt1.Text})
		File.WriteAllText(CardFile, "1 12 13 5:100")
		Pump(1000)
		Assert.Equal({" 5", " 100"}, {Form.EditMt1.Text, Form.EditSt1.Text})
	End Sub

	<Fact>
	Public Sub ConfigTakesTheNewBitsOfAnEncoder()
		File.WriteAllText(CardFile, "1 0 13 5:100")
		Dim Form As SSI_Simple = Open()
		Assert.Equal("", Form.EditMt1.Text)
		File.WriteAllText(CardFile, "1 12 13 5:100")
		Form.ButtonConfig.PerformClick()
		Pump(1000)
		Assert.Equal(" 5", Form.EditMt1.Text)
		Assert.Equal(0, ErrorBoxes)
	End Sub

	<Fact>
	Public Sub ClosingTheWindowClosesTheCard()
		File.WriteAllText(CardFile, "1 12 13 5:100")
		' The first form is closed before the second opens, so a clean reopen shows that closing
		' released the card.
		Open().Close()
		Dim Form As SSI_Simple = Open()
		Assert.Equal(0, ErrorBoxes)
		Assert.Equal(" 5", Form.EditMt1.Text)
	End Sub
End Class
