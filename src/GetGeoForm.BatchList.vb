' Manages a shared batch of saved search areas through a context menu. Three commands remove the
' last query, remove the first query or clear them all, and any other item names a query whose
' settings are written back into the form. Loading fills the tiling, range, size and corner boxes,
' centres the coordinate boxes on the area, and then raises updatemap. Clicking a corner label
' copies the opposite bound into its box and reruns that box's validator.
Imports FlickrNet
Imports System
Imports System.Xml.XPath
Imports System.Collections.Generic
Imports System.Threading.Thread
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers


Partial Public Class GetGeoForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every GetGeoForm instance reads and edits the same list, even though the start
    ''' window builds a new form on each click; entry i matches context menu item i + 3.
    ''' </summary>
    Public Shared BatchQuery As New List(Of SearchCriteria)
#Region "queryitem structure"
	Public Delegate Sub bboxqueryEventHandler(sender As Object, e As EventArgs)
	Public Delegate Sub querytypeselEventHandler(sender As Object, e As EventArgs)
	Public Delegate Sub settingsFileExportEventHandler(sender As Object, e As EventArgs)
	Public Delegate Sub updatemapEventHandler(sender As Object, e As EventArgs)
#End Region

    Friend WithEvents Button4 As Button
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip


	'handles removal of lists from collection
	Public Sub Contextmenustrip1_Click(sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.ItemClicked
		Dim selected = CType(e, ToolStripItemClickedEventArgs)
		Dim item As Object = selected.ClickedItem.Text

		'gets the search criteria items to load again
		If item = "Remove Last Item" Then
			' Items 0 to 2 are the three commands, so the last item is the newest query name, and
			' it is removed together with the last list entry to keep both in step.
			ContextMenuStrip1.Items.Remove(ContextMenuStrip1.Items.Item(ContextMenuStrip1.Items.Count - 1))
			BatchQuery.Remove(BatchQuery(BatchQuery.Count - 1))
			' Three items left means no query remains, so the commands go too: with one saved
			' query the menu has 4 items, removing the query leaves 3, and the menu is emptied.
			If ContextMenuStrip1.Items.Count = 3 Then
				ContextMenuStrip1.Items.Clear()
			End If
		ElseIf item = "Remove First Item" Then
			' Item 3 is the first query name and pairs with BatchQuery(0).
			ContextMenuStrip1.Items.Remove(ContextMenuStrip1.Items.Item(3))
			BatchQuery.Remove(BatchQuery(0))
			If ContextMenuStrip1.Items.Count = 3 Then
				ContextMenuStrip1.Items.Clear()
			End If
		ElseIf item = "Clear List" Then
			ContextMenuStrip1.Items.Clear()
			BatchQuery.Clear()
		Else
			' Matching is by name and stops at the first hit, so with duplicate names only the
			' earliest entry can be loaded.
			For Each sc As SearchCriteria In BatchQuery
				If sc.queryname = item Then
					TextBox10.Text = sc.tilesize.ToString
					TextBox11.Text = sc.startwith.ToString
					TextBox12.Text = sc.endwith.ToString
					TextBox7.Text = sc.bboxheight
					TextBox8.Text = sc.bboxwidth
					TextBox3.Text = sc.area.leftlong.ToString
					TextBox2.Text = sc.area.rightlong.ToString
					TextBox5.Text = sc.area.toplat.ToString
					TextBox6.Text = sc.area.bottomlat.ToString
					TextBox1.Text = sc.queryname
					If sc.WidthHeightUnchecked = True Then
						If CheckBox23.Checked Then
							CheckBox23.Checked = False
						End If
					Else
						If Not CheckBox23.Checked Then
							CheckBox23.Checked = True
						End If
					End If
					' Centre of the area: with leftlong -10 and rightlong 20 this gives -10 + |20 -
					' -10| / 2 = 5, and the Double is turned into text implicitly.
					longtitude.Text = sc.area.leftlong + (Math.Abs(sc.area.rightlong - sc.area.leftlong) / 2)
					latitude.Text = sc.area.bottomlat + (Math.Abs(sc.area.toplat - sc.area.bottomlat) / 2)

					RaiseEvent updatemap(Button4, EventArgs.Empty)
					Exit For
				End If
			Next
		End If
	End Sub


	''' <summary>
	''' Only a label currently in ControlText is highlighted, so a label shown in another colour
	''' keeps that colour while hovered.
	''' </summary>
	Private Sub Label30_MouseHover(sender As Object, e As System.EventArgs) Handles Label30.MouseHover, Label30.MouseMove
		If Label30.ForeColor = SystemColors.ControlText Then
			Label30.ForeColor = SystemColors.Highlight
		End If
	End Sub
	Private Sub Label35_MouseHover(sender As Object, e As System.EventArgs) Handles Label35.MouseHover, Label35.MouseMove
		If Label35.ForeColor = SystemColors.ControlText Then
			Label35.ForeColor = SystemColors.Highlight
		End If
	End Sub
	Private Sub Label29_MouseHover(sender As Object, e As System.EventArgs) Handles Label29.MouseHover, Label29.MouseMove
		If Label29.ForeColor = SystemColors.ControlText Then
			Label29.ForeColor = SystemColors.Highlight
		End If
	End Sub
	Private Sub Label34_MouseHover(sender As Object, e As System.EventArgs) Handles Label34.MouseHover, Label34.MouseMove
		If Label34.ForeColor = SystemColors.ControlText Then
			Label34.ForeColor = SystemColors.Highlight
		End If
	End Sub
	''' <summary>
	''' A label in InactiveCaptionText keeps that colour; any other colour, including the hover
	''' highlight, is reset to ControlText.
	''' </summary>
	Private Sub Label30_MouseLeave(sender As Object, e As System.EventArgs) Handles Label30.MouseLeave
		If Label30.ForeColor = SystemColors.InactiveCaptionText Then
		Else
			Label30.ForeColor = SystemColors.ControlText
		End If
	End Sub
	Private Sub Label35_MouseLeave(sender As Object, e As System.EventArgs) Handles Label35.MouseLeave
		If Label35.ForeColor = SystemColors.InactiveCaptionText Then
		Else
			Label35.ForeColor = SystemColors.ControlText
		End If
	End Sub
	Private Sub Label29_MouseLeave(sender As Object, e As System.EventArgs) Handles Label29.MouseLeave
		If Label29.ForeColor = SystemColors.InactiveCaptionText Then
		Else
			Label29.ForeColor = SystemColors.ControlText
		End If
	End Sub
	Private Sub Label34_MouseLeave(sender As Object, e As System.EventArgs) Handles Label34.MouseLeave
		If Label34.ForeColor = SystemColors.InactiveCaptionText Then
		Else
			Label34.ForeColor = SystemColors.ControlText
		End If
	End Sub


	''' <summary>
	''' Copies the bottom latitude into the top latitude box. The validator is then called directly,
	''' because setting Text in code does not raise Validating, and it gets Nothing as its event
	''' argument, so it must not rely on e.
	''' </summary>
	Private Sub Label30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label30.Click
		TextBox5.Text = TextBox6.Text
		TextBox5_Validating(Label30, Nothing)
	End Sub
	''' <summary>
	''' The other labels mirror this: Label35 copies top into bottom latitude, Label34 right into
	''' left longitude, and Label29 left into right longitude.
	''' </summary>
	Private Sub Label35_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label35.Click
		TextBox6.Text = TextBox5.Text
		TextBox6_Validating(Label35, Nothing)
	End Sub
	Private Sub Label34_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label34.Click
		TextBox3.Text = TextBox2.Text
		TextBox3_Validating(Label34, Nothing)
	End Sub
	Private Sub Label29_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label29.Click
		TextBox2.Text = TextBox3.Text
		TextBox2_Validating(Label29, Nothing)
	End Sub

End Class
