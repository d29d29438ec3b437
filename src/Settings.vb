''' <summary>
''' Keeps drawing and update options in shared fields and stores them as key=value lines in
''' settings.txt beside the executable. Save writes every field except the file path, and Load reads
''' them back and also makes the cross pen dashed.
''' </summary>
Public Class Settings
	'''<summary>
	'''Der Pen der für die Markierungslinien
	'''</summary>
	Friend Shared COSPen As System.Drawing.Pen = System.Drawing.Pens.Black.Clone

	''' <summary>
	''' Cloned because the stock pens cannot be changed, and Load assigns new colours to these pens.
	''' </summary>
	Friend Shared GridPen As System.Drawing.Pen = System.Drawing.Pens.Gray.Clone

	Friend Shared CrossPen As System.Drawing.Pen = System.Drawing.Pens.Black.Clone

	Friend Shared DrawCross As Boolean = True

	Friend Shared UpdateURL As String = "http://updates.example/update/functiondrawer/"

	Friend Shared AutoUpdate As Boolean = False

	Private Shared SettingsFile As String = IO.Path.Combine(Application.StartupPath, "settings.txt")

	Friend Shared RandomColour As Boolean = True

	Friend Shared Sub Save()
		Dim SW As New IO.StreamWriter(SettingsFile)

		' Booleans are written as True or False and colours as signed ARGB integers, which CBool
		' and Color.FromArgb in Load turn back.
		SW.WriteLine("RandomColour=" & RandomColour.ToString)
		SW.WriteLine("COSColour=" & COSPen.Color.ToArgb)
		SW.WriteLine("GridColour=" & GridPen.Color.ToArgb)
		SW.WriteLine("CrossColour=" & CrossPen.Color.ToArgb)
		SW.WriteLine("DrawCross=" & DrawCross)
		SW.WriteLine("UpdateURL=" & UpdateURL)
		SW.WriteLine("AutoUpdate=" & AutoUpdate)

		SW.Close()
	End Sub

	Friend Shared Sub Load()
		' This is set before the file check, so the cross is dashed even when no settings file
		' exists.
		CrossPen.DashStyle = Drawing2D.DashStyle.Dash

		If Not IO.File.Exists(SettingsFile) Then Exit Sub

		Dim SR As New IO.StreamReader(SettingsFile)
		Dim Line, Parts() As String

		While Not SR.EndOfStream
			Line = SR.ReadLine

			If Not Line.Contains("=") Then Continue While

			' Only the text between the first and any second '=' becomes the value, and keys the
			' Select does not list are ignored.
			Parts = Line.Split("="c)

			Select Case Parts(0)
				Case "RandomColour"
					RandomColour = CBool(Parts(1))
				Case "COSColour"
					COSPen.Color = Color.FromArgb(CInt(Parts(1)))
				Case "GridColour"
					GridPen.Color = Color.FromArgb(CInt(Parts(1)))
				Case "CrossColour"
					CrossPen.Color = Color.FromArgb(CInt(Parts(1)))
				Case "DrawCross"
					DrawCross = CBool(Parts(1))
				Case "UpdateURL"
					UpdateURL = Parts(1)
				Case "AutoUpdate"
					AutoUpdate = CBool(Parts(1))
			End Select
		End While
		SR.Close()
	End Sub
End Class
