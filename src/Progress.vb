Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class Progress
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' The same handler serves both the CANCEL and OK captions. It closes this window and the
	''' hidden setup window, which ends the program.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Try
			Me.Close()
			Instlfrm.Close()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub

	Private Sub Progress_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Try
			If WindowState = System.Windows.Forms.FormWindowState.Normal Then
				' Centers the form on the primary screen, using integer halving. For example, a
				' 1024-pixel screen and a 370-pixel form give X = 327. Width and height are
				' ignored.
				Me.SetBounds(TwipsToPixelsX((PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - PixelsToTwipsX(Me.Width)) \ 2), TwipsToPixelsY((PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - PixelsToTwipsY(Me.Height)) \ 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub

End Class
