Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		TextBox1.AllowDrop = True
		With PictureBox1
			.AllowDrop = True
			.BorderStyle = BorderStyle.FixedSingle
			.SizeMode = PictureBoxSizeMode.StretchImage
		End With
		With PictureBox2
			.AllowDrop = True
			.BorderStyle = BorderStyle.FixedSingle
			.SizeMode = PictureBoxSizeMode.StretchImage
		End With
		MediaPlayer1.AllowDrop = True
	End Sub

    Private Sub TextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop
		If e.Data.GetDataPresent(DataFormats.Text) Then
			TextBox1.Text = CStr(e.Data.GetData(DataFormats.Text))
		End If
		' DragLeave is not raised after a drop, so the resting border is restored here.
		TextBox1.BorderStyle = BorderStyle.Fixed3D
    End Sub
    Private Sub TextBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragEnter
		If e.Data.GetDataPresent(DataFormats.Text) Then
			If (e.KeyState And CtrlMask) = CtrlMask Then
				e.Effect = DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.Move
			End If
			' The text box shows FixedSingle while hovered and Fixed3D at rest, the reverse of the
			' picture boxes.
			TextBox1.BorderStyle = BorderStyle.FixedSingle
		End If
	End Sub
	Private Sub TextBox1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.DragLeave
		TextBox1.BorderStyle = BorderStyle.Fixed3D
	End Sub

	'Begin PictureBox1
	' PictureBox1 will let you drop bitmaps and bitmap files on it.
	' It will let you drag its image to other picturboxes and other
	' applications that support the drop of OLE data or files into them.
	Private Sub PictureBox1_DragDrop(ByVal sender As Object, _
	   ByVal e As System.Windows.Forms.DragEventArgs) _
	   Handles PictureBox1.DragDrop
		Dim files() As String
		Dim Filename As String
		'Is the dropped data a bitmap?
		If (e.Data.GetDataPresent(DataFormats.Bitmap)) Then
			PictureBox1.Image = CType(e.Data.GetData(DataFormats.Bitmap), Image)
		ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
			'Does data have one or more file names
			files = CType(e.Data.GetData(DataFormats.FileDrop), String())
			'Let's process each to see if it is a recognized format (by extension)
			For Each Filename In files
				' Uppercasing makes the extension test ignore case, so "photo.jpg" matches ".JPG".
				' Only .GIF, .JPG and .BMP load, so a ".jpeg" file is skipped.
				Dim UpperName As String = UCase(Filename)
				If (UpperName.EndsWith(".GIF") _
				  Or UpperName.EndsWith(".JPG") _
				  Or UpperName.EndsWith(".BMP")) Then
					PictureBox1.Image = New Bitmap(Filename)
				End If
        ' This runs for every dropped file, matched or not. With several images each one shows for
        ' about two seconds and the last one stays. DoEvents lets the picture repaint before the
        ' next pause.
        System.Threading.Thread.Sleep(2000)
				Application.DoEvents()
			Next
		ElseIf (e.Data.GetDataPresent(DataFormats.Rtf)) Then
			'Just for practice we show the RTF text in the console window.
			System.Console.WriteLine(e.Data.GetData(DataFormats.Rtf))
    End If
    PictureBox1.BorderStyle = BorderStyle.FixedSingle
  End Sub

	Private Sub PictureBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragEnter
		'See what formats the object we are dragging contains.
		'This is the basic are we interested in these formats check.
		'PictureBox1 refuses its own image, so that a click, which drops it where it lies, does
		'not move it away.
		If e.Data.GetDataPresent(DataFormats.Bitmap) AndAlso e.Data.GetData(DataFormats.Bitmap) IsNot PictureBox1.Image Then
			'Change drag effects depending on whether the CTRL key is pressed.
			If (e.KeyState And CtrlMask) = CtrlMask Then
				e.Effect = DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.Move
			End If
			PictureBox1.BorderStyle = BorderStyle.Fixed3D
		ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
			' File drops get every effect and no raised border. The border still ends as
			' FixedSingle after a drop or leave.
			e.Effect = DragDropEffects.All
		ElseIf e.Data.GetDataPresent(DataFormats.Rtf) Then
			If (e.KeyState And CtrlMask) = CtrlMask Then
				e.Effect = DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.Move
			End If
			PictureBox1.BorderStyle = BorderStyle.Fixed3D
		End If
	End Sub
	Private Sub PictureBox1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DragLeave
		'Why not. Since I increased the border on DragEnter
		'We have to appropriately reduce it on leave.
		PictureBox1.BorderStyle = BorderStyle.FixedSingle
	End Sub
	''' <summary>
	''' The drag starts as soon as the mouse button goes down, so any click on a loaded picture
	''' starts a drag. DoDragDrop does not return until the drop ends.
	''' </summary>
	Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
		'If we begin our drag on mouse down, we sho uld have something to drag!
		If PictureBox1.Image Is Nothing Then
			Exit Sub
			'UI person would give some feedback that nothing was being dragged.
		End If
		'Begin drag operations
		'Only a drop that the target takes as a move clears PictureBox1; with Ctrl held the
		'targets copy, and a drop that nothing takes leaves the image.
		If PictureBox1.DoDragDrop(PictureBox1.Image, DragDropEffects.Copy Or DragDropEffects.Move) = DragDropEffects.Move Then
			PictureBox1.Image = Nothing
		End If
	End Sub
	Private Sub PictureBox1_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles PictureBox1.QueryContinueDrag
		System.Console.WriteLine(e.Action.ToString)
	End Sub
	'End PictureBox1

	'Begin PictureBox2
	' PictureBox2 will accept both the move and copy and accept bitmaps
	' but it will only copy a bitmap if CTRL is held dwon during the
	' the drop.
	Private Sub PictureBox2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox2.DragDrop
		If (e.Data.GetDataPresent(DataFormats.Bitmap)) Then
			PictureBox2.Image = CType(e.Data.GetData(DataFormats.Bitmap), Image)
		End If
		' Only bitmaps are taken here, so files dropped on PictureBox2 are refused in DragEnter.
		PictureBox2.BorderStyle = BorderStyle.FixedSingle
	End Sub
	Private Sub PictureBox2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox2.DragEnter
		'See what formats the object we are dragging contains.
		If e.Data.GetDataPresent(DataFormats.Bitmap) Then
			'Change drag effects depending on whether the CTRL key is pressed.
			If (e.KeyState And CtrlMask) = CtrlMask Then
				e.Effect = DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.Move
			End If
			PictureBox2.BorderStyle = BorderStyle.Fixed3D
		End If
	End Sub
	Private Sub PictureBox2_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.DragLeave
		'Why not. Since I increased the border on DragEnter
		'We have to appropriately reduce it on leave.
		PictureBox2.BorderStyle = BorderStyle.FixedSingle
	End Sub
	'End PictureBox2


	'Begin MediaPlayer1
	' I the media play to do drag and drop the AllowDrop property
	' must be set to true. The AllowDrop property is not available
	' from the design. However, you can set this to true prior to
	' calling InitializeComponent() or at runtime (see Form1_Load).
	Private Sub MediaPlayer1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MediaPlayer1.DragDrop
		Dim files As String()
		If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
			files = CType(e.Data.GetData(DataFormats.FileDrop), String())
			If files.Length > 0 Then
        ' Only the first dropped file is checked, and it plays only if it ends in ".WMV".
				If UCase(files(0)).EndsWith(".WMV") Then
					MediaPlayer1.URL = files(0)
        End If
			End If
		End If
	End Sub

	Private Sub MediaPlayer1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MediaPlayer1.DragEnter
		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			'Change drag effects depending on whether the CTRL key is pressed.
			If (e.KeyState And CtrlMask) = CtrlMask Then
				e.Effect = DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.Move
			End If
		End If
	End Sub
	'End MediaPlayer1

	Private Sub PictureBox1_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles PictureBox1.GiveFeedback
		System.Console.WriteLine(e.Effect.ToString)
    End Sub

  ''' <summary>
  ''' Bit 8 of DragEventArgs.KeyState is the Ctrl key (1 is the left mouse button, 4 is Shift).
  ''' Every handler tests this bit to choose Copy over Move.
  ''' </summary>
  Private Const CtrlMask As Byte = 8

End Class
