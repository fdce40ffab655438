Namespace Classes
	''' <summary>
	''' Plays a wave sound embedded as a resource, through winmm PlaySound. WavName and WavFile are
	''' Shared, so constructing any instance replaces the sound for every instance.
	''' </summary>
	Public Class clsSound
		' wave file to play 
		Private Shared WavName As String
		' the wave file best is read into byte array at creation...to make it easy to distribute      
		Private Shared WavFile() As Byte 
		' pins WavFile while an asynchronous sound may still read it, until the next Play or StopPlay
		Private Shared WavPin As System.Runtime.InteropServices.GCHandle


		'Play the loaded or byte array sound
		Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal data() As Byte, ByVal hMod As IntPtr, ByVal hwFlags As Integer) As Integer
		''' <summary>
		''' IntPtr overload, so a null pointer can be passed to stop playback.
		''' </summary>
		Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal data As IntPtr, ByVal hMod As IntPtr, ByVal hwFlags As Integer) As Integer

		Public Const SND_ASYNC As Integer = 1 'play asynchronously
		Public Const SND_LOOP As Integer = 8 'loop the sound until next sndPlaySound
		Public Const SND_NOSTOP As Integer = 16
		Public Const SND_NOWAIT As Integer = 8192
		Public Const SND_MEMORY As Integer = 4 'sound is in memory image
		Private Const SND_PURGE As Integer = 64

		Public Function Play() As Boolean
			Dim r As Integer

			' SND_MEMORY makes PlaySound treat the bytes as the wave image rather than a file
			' name. SND_ASYNC returns at once, and the sound goes on reading the bytes, so they stay
			' pinned until the next Play or StopPlay. Play returns whether PlaySound started the sound.
			Dim oldPin As System.Runtime.InteropServices.GCHandle = WavPin
			WavPin = System.Runtime.InteropServices.GCHandle.Alloc(WavFile, System.Runtime.InteropServices.GCHandleType.Pinned)
			r = PlaySound(WavPin.AddrOfPinnedObject(), System.IntPtr.Zero, SND_ASYNC Or SND_MEMORY)
			If oldPin.IsAllocated Then oldPin.Free()
			Play = r <> 0
		End Function

		'Stop playing the sound
		'Stop the playing of the sound.
		Public Sub StopPlay()
			Dim r As Integer
			Dim snd(1) As Byte

			' A null sound with SND_PURGE stops whatever PlaySound is currently playing.
			r = PlaySound(System.IntPtr.Zero, System.IntPtr.Zero, SND_PURGE)
			If WavPin.IsAllocated Then WavPin.Free()
		End Sub

		Public Enum eSounds
			ePopUpAlarm = 0
		End Enum

		' create with reading the wav to a byte array to make it easy to distribute
		Public Sub New(ByVal wav As eSounds)
			Dim myAssembly As String
			Dim mystream As System.IO.Stream

			Select Case wav
				Case eSounds.ePopUpAlarm
					WavName = "REMINDER.WAV"
			End Select

			' The resource is looked up in the assembly that called this constructor, as
			' "<assembly name>.REMINDER.WAV". If it is missing, the stream is Nothing and the next
			' use throws.
			myAssembly = System.Reflection.Assembly.GetCallingAssembly.GetName.Name.ToString

			' open the package file as a stream
			mystream = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream(myAssembly & "." & WavName)

			' allocate some space for the wav file
			ReDim WavFile(mystream.Length)

			' read the wav file from the assembly into a byte array
			mystream.Read(WavFile, 0, CInt(mystream.Length))
		End Sub

	End Class
End Namespace
