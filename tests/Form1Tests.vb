' One class, so that xunit runs these Windows Forms tests one after another. Mono's own
' drag-and-drop over X loses KeyState and names bitmaps differently from Windows, so each test
' raises the control's drag events itself with the arguments that Windows gives.
Public Class Form1Tests
	Implements IDisposable

	''' <summary>
	''' Key-state bits as DragEventArgs.KeyState carries them, 1 for the left mouse button and 8 for
	''' Ctrl, so Button Or Ctrl is 9.
	''' </summary>
	Private Const Button As Integer = 1
	Private Const Ctrl As Integer = 8

	''' <summary>
	''' Each Fact gets a fresh form, because xunit builds a new instance of this class for every
	''' test, which shows the form in the constructor and disposes it in Dispose.
	''' </summary>
	Private ReadOnly form As New Form1()

	Public Sub New()
		form.Show()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		form.Dispose()
	End Sub

	Private Function Find(ByVal name As String) As Control
		' Gives Nothing if no direct child of the form has that name, so the four areas must sit
		' on the form itself and not inside a container.
		Return form.Controls(name)
	End Function

	Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
		' Reflection reaches Control's protected On... methods; Invoke dispatches virtually, so
		' the control's own override and the form's handlers run as for a real event.
		GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
	End Sub

	Private Shared Function Drag(ByVal target As Control, ByVal method As String, ByVal data As DataObject, ByVal keyState As Integer) As DragDropEffects
		' The source allows every effect and Effect starts at None, so a handler that sets nothing
		' leaves None; the position is 0,0.
		Dim e As New DragEventArgs(data, keyState, 0, 0, DragDropEffects.All, DragDropEffects.None)
		Raise(target, method, e)
		' Read back after raising, so it is the effect the form's handler chose for this key
		' state.
		Return e.Effect
	End Function

	Private Shared Function ConsoleOutputOf(ByVal action As Action) As String
		' The current writer is kept so Finally restores it even when the action throws; otherwise
		' later tests would write into this StringWriter.
		Dim saved As TextWriter = System.Console.Out
		Dim written As New StringWriter()
		System.Console.SetOut(written)
		Try
			action()
		Finally
			System.Console.SetOut(saved)
		End Try
		Return written.ToString()
	End Function

	<Fact>
	Public Sub AllFourAreasAcceptDropsOnceShown()
		' The control's name is the assertion's message, so a failure says which area refused
		' drops.
		For Each name As String In New String() {"TextBox1", "PictureBox1", "PictureBox2", "MediaPlayer1"}
			Assert.True(Find(name).AllowDrop, name)
		Next
	End Sub

	<Fact>
	Public Sub TextDropsOntoTextBox1()
		Dim box As TextBox = CType(Find("TextBox1"), TextBox)
		Dim text As New DataObject(DataFormats.Text, "dropped")
		' Button alone gives Move, and TextBox1 shows FixedSingle while the drag is over it;
		' leaving puts Fixed3D back.
		Assert.Equal(DragDropEffects.Move, Drag(box, "OnDragEnter", text, Button))
		Assert.Equal(BorderStyle.FixedSingle, box.BorderStyle)
		Raise(box, "OnDragLeave", EventArgs.Empty)
		Assert.Equal(BorderStyle.Fixed3D, box.BorderStyle)
		' With Ctrl the same text is offered as a Copy; the drop itself carries Ctrl without the
		' button bit, as at release.
		Assert.Equal(DragDropEffects.Copy, Drag(box, "OnDragEnter", text, Button Or Ctrl))
		Drag(box, "OnDragDrop", text, Ctrl)
		Assert.Equal("dropped", box.Text)
		Assert.Equal(BorderStyle.Fixed3D, box.BorderStyle)

		Dim bitmap As New DataObject(DataFormats.Bitmap, New Bitmap(4, 4))
		' A bitmap is refused with None, and a drop of it anyway leaves the text unchanged.
		Assert.Equal(DragDropEffects.None, Drag(box, "OnDragEnter", bitmap, Button))
		Drag(box, "OnDragDrop", bitmap, 0)
		Assert.Equal("dropped", box.Text)
	End Sub

	<Fact>
	Public Sub BitmapDropsOntoPictureBox1()
		Dim box As PictureBox = CType(Find("PictureBox1"), PictureBox)
		Dim image As New Bitmap(5, 3)
		Dim bitmap As New DataObject(DataFormats.Bitmap, image)
		' PictureBox1's borders are the reverse of TextBox1's: Fixed3D while a drag is over it,
		' FixedSingle otherwise.
		Assert.Equal(DragDropEffects.Copy, Drag(box, "OnDragEnter", bitmap, Button Or Ctrl))
		Assert.Equal(BorderStyle.Fixed3D, box.BorderStyle)
		Raise(box, "OnDragLeave", EventArgs.Empty)
		Assert.Equal(BorderStyle.FixedSingle, box.BorderStyle)
		Assert.Equal(DragDropEffects.Move, Drag(box, "OnDragEnter", bitmap, Button))
		Drag(box, "OnDragDrop", bitmap, 0)
		' Same, not Equal: the dropped Bitmap object itself becomes the Image.
		Assert.Same(image, box.Image)
		Assert.Equal(BorderStyle.FixedSingle, box.BorderStyle)
	End Sub

	<Fact>
	Public Sub RtfDroppedOntoPictureBox1IsWrittenToTheConsole()
		Dim box As PictureBox = CType(Find("PictureBox1"), PictureBox)
		Dim rtf As New DataObject(DataFormats.Rtf, "{\rtf1 dropped}")
		' RTF is accepted with Move like a bitmap, but its drop goes to the console and leaves
		' Image at Nothing.
		Assert.Equal(DragDropEffects.Move, Drag(box, "OnDragEnter", rtf, Button))
		Assert.Equal(BorderStyle.Fixed3D, box.BorderStyle)
		Assert.Contains("{\rtf1 dropped}", ConsoleOutputOf(Sub() Drag(box, "OnDragDrop", rtf, 0)))
		Assert.Null(box.Image)
		Assert.Equal(BorderStyle.FixedSingle, box.BorderStyle)
	End Sub

	' Mono's drag loop carries no Bitmap to a Windows Forms target, so while PictureBox1's
	' DoDragDrop runs, it drops the image on the target as Windows would: the target's DragEnter,
	' the release (QueryContinueDrag, then DragDrop where the target took it), and Mono's loop
	' ends with the target's effect.
	Private Sub DragOutOfPictureBox1(ByVal target As Control, ByVal keyState As Integer)
		Dim box As Control = Find("PictureBox1")
		' BeginInvoke queues the body on the message queue, so it runs only once DoDragDrop,
		' started by the MouseDown below, is pumping messages; called directly it would run before
		' any drag existed.
		box.BeginInvoke(Sub()
			' The data is PictureBox1's Image at that moment; Button is added to keyState because
			' the drag happens under a held button.
			Dim e As New DragEventArgs(New DataObject(DataFormats.Bitmap, CType(box, PictureBox).Image), keyState Or Button, 0, 0, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
			Raise(target, "OnDragEnter", e)
			' The source sees keyState without Button and the action Drop, as when the button is
			' let go.
			Raise(box, "OnQueryContinueDrag", New QueryContinueDragEventArgs(keyState, False, DragAction.Drop))
			' A target whose DragEnter left None gets no DragDrop, as with TextBox1 refusing a
			' bitmap.
			If e.Effect <> DragDropEffects.None Then Raise(target, "OnDragDrop", e)
			Dim dnd As Object = Type.GetType("System.Windows.Forms.XplatUIX11, System.Windows.Forms").GetField("Dnd", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
			dnd.GetType().GetField("drag_event", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dnd, e)
			dnd.GetType().GetField("dropped", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dnd, True)
			dnd.GetType().GetField("tracking", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dnd, False)
		End Sub)
		' This press starts the form's drag from PictureBox1; the call returns once the queued
		' body above has run.
		Raise(box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
	End Sub

	<Fact>
	Public Sub PictureBox1ImageIsMovedOutUnlessCtrlIsHeld()
		Dim box As PictureBox = CType(Find("PictureBox1"), PictureBox)
		' A press on the empty picture starts no drag: DoDragDrop would throw on Nothing.
		Raise(box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))

		Dim image As New Bitmap(4, 4)
		box.Image = image
		' A click drops the image where it lies, and a drop that no target takes leaves it too.
		DragOutOfPictureBox1(box, 0)
		' TextBox1 refuses a bitmap, so PictureBox1 keeps its image.
		DragOutOfPictureBox1(Find("TextBox1"), 0)
		Assert.Same(image, box.Image)
		' With Ctrl the drop is a Copy: PictureBox2 gets the same Bitmap object and PictureBox1
		' keeps it.
		DragOutOfPictureBox1(Find("PictureBox2"), Ctrl)
		Assert.Same(image, box.Image)
		Assert.Same(image, CType(Find("PictureBox2"), PictureBox).Image)
		' Without Ctrl the drop is a Move, which clears PictureBox1's Image.
		DragOutOfPictureBox1(Find("PictureBox2"), 0)
		Assert.Null(box.Image)
	End Sub

	<Fact>
	Public Sub BitmapDropsOntoPictureBox2()
		Dim box As PictureBox = CType(Find("PictureBox2"), PictureBox)
		Dim image As New Bitmap(4, 4)
		Dim bitmap As New DataObject(DataFormats.Bitmap, image)
		' PictureBox2 takes a bitmap as PictureBox1 does: Copy with Ctrl, Move without, Fixed3D
		' while over it.
		Assert.Equal(DragDropEffects.Copy, Drag(box, "OnDragEnter", bitmap, Button Or Ctrl))
		Assert.Equal(DragDropEffects.Move, Drag(box, "OnDragEnter", bitmap, Button))
		Assert.Equal(BorderStyle.Fixed3D, box.BorderStyle)
		Drag(box, "OnDragDrop", bitmap, 0)
		Assert.Same(image, box.Image)
		Assert.Equal(BorderStyle.FixedSingle, box.BorderStyle)

		Dim files As New DataObject(DataFormats.FileDrop, New String() {"a.bmp", "b.bmp"})
		' Unlike PictureBox1, PictureBox2 refuses a file list with None.
		Assert.Equal(DragDropEffects.None, Drag(box, "OnDragEnter", files, Button))
	End Sub

	<Fact>
	Public Sub ImageFilesDropOntoPictureBox1UnderTheirOwnNames()
		Dim box As PictureBox = CType(Find("PictureBox1"), PictureBox)
		' A GUID in the folder name keeps files of other runs out; the folder is removed with its
		' files at the end.
		Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "drop" & Guid.NewGuid().ToString("N"))).FullName
		Dim jpg As String = Path.Combine(folder, "photo.jpg")
		Dim txt As String = Path.Combine(folder, "notes.txt")
		Dim gif As String = Path.Combine(folder, "anim.gif")
		Dim jpeg As String = Path.Combine(folder, "other.jpeg")
		' Call lets a method be invoked on a New expression as a statement in Visual Basic.
		Call New Bitmap(3, 2).Save(jpg, Imaging.ImageFormat.Jpeg)
		File.WriteAllText(txt, "not an image")
		Call New Bitmap(7, 5).Save(gif, Imaging.ImageFormat.Gif)
		Call New Bitmap(9, 9).Save(jpeg, Imaging.ImageFormat.Jpeg)

		Dim files As New DataObject(DataFormats.FileDrop, New String() {jpg, txt, gif})
		' A file list is offered with All under Button alone, where bitmaps and text get Move.
		Assert.Equal(DragDropEffects.All, Drag(box, "OnDragEnter", files, Button))
		Drag(box, "OnDragDrop", files, 0)
		' The image left is 7 by 5, anim.gif's size, not the 3 by 2 of photo.jpg, though photo.jpg
		' is listed first.
		Assert.Equal(New Size(7, 5), box.Image.Size)
		Drag(box, "OnDragDrop", New DataObject(DataFormats.FileDrop, New String() {jpeg}), 0)
		' A drop of other.jpeg alone, a 9 by 9 image, leaves the 7 by 5 image in place.
		Assert.Equal(New Size(7, 5), box.Image.Size)
		Directory.Delete(folder, True)
	End Sub

	<Fact>
	Public Sub WmvFileDropsOntoMediaPlayer1UnderItsOwnName()
		Dim player As MediaPlayer = CType(Find("MediaPlayer1"), MediaPlayer)
		' The file is never created; the drop only passes its path on to URL.
		Dim clip As String = Path.Combine(Path.GetTempPath(), "clip.wmv")
		Dim files As New DataObject(DataFormats.FileDrop, New String() {clip, "other.avi"})
		Assert.Equal(DragDropEffects.Move, Drag(player, "OnDragEnter", files, Button))
		Assert.Equal(DragDropEffects.Copy, Drag(player, "OnDragEnter", files, Button Or Ctrl))
		Drag(player, "OnDragDrop", files, 0)
		' URL holds clip.wmv's full path, the first name in the list.
		Assert.Equal(clip, player.URL)
		' Here clip2.wmv comes second, after other.avi, and URL keeps the earlier clip.
		Drag(player, "OnDragDrop", New DataObject(DataFormats.FileDrop, New String() {"other.avi", "clip2.wmv"}), 0)
		Assert.Equal(clip, player.URL)
		' Plain text that reads like a file name is refused with None.
		Assert.Equal(DragDropEffects.None, Drag(player, "OnDragEnter", New DataObject(DataFormats.Text, "clip.wmv"), Button))
	End Sub
End Class
