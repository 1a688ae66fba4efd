' Start window of the tool set. Each wired button opens one tool window with Show, not ShowDialog,
' so several tools can stay open at once. The GetGeo and UserInfo buttons build a new form on
' every click.
Imports FlickrNet
Imports System
Imports System.Xml.XPath
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers


Partial Public Class MainForm
	Inherits Form
	Private Sub button1_Click_1(sender As Object, e As EventArgs)
		Dim exampleform1 As New Example1Form
		exampleform1.Show()
	End Sub
	Private Sub button2_Click(sender As Object, e As EventArgs)
		Dim authenticationform1 As New AuthenticationForm
		authenticationform1.Show()
	End Sub
	Private Sub button3_Click(sender As Object, e As EventArgs)
		Dim uploadform1 As New UploadForm
		uploadform1.Show()
	End Sub

	Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
		Dim GetGeoForm1 As New GetGeoForm
		GetGeoForm1.Show()
	End Sub

	Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
		Dim UserDataForm1 As New UserDataForm
		UserDataForm1.Show()
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		' No new instance is created here: Show is called on ClipDataForm itself, as the
		' Preferences handler does with OptionsDataForm.
		ClipDataForm.Show()
	End Sub


	Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
		OptionsDataForm.Show()
	End Sub

	Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
		Dim UserInfoForm1 As New UserInfoForm
		UserInfoForm1.Show()
	End Sub
End Class
