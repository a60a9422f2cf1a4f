' Stand-in for the VB6 compatibility library (not to be had here): only the members that the
' program calls, doing their real work. Twips are 1440 to the inch at the screen's resolution.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module TwipsConversion

        Private Function ScreenDpi(ByVal horizontal As Boolean) As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                If horizontal Then Return g.DpiX Else Return g.DpiY
            End Using
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X * ScreenDpi(True) / 1440
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y * ScreenDpi(False) / 1440
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * 1440 / ScreenDpi(True)
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * 1440 / ScreenDpi(False)
        End Function

    End Module

    ''' <summary>
    ''' A string held at its fixed length: shorter values are padded with spaces, longer ones cut.
    ''' </summary>
    Public Class FixedLengthString

        Private ReadOnly m_Length As Integer
        Private m_Value As String

        Public Sub New(ByVal MaxChars As Integer)
            m_Length = MaxChars
            Value = ""
        End Sub

        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal NewValue As String)
                m_Value = Left(NewValue & Space(m_Length), m_Length)
            End Set
        End Property

    End Class

End Namespace
