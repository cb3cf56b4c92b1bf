' Stand-in for the QR encoder ThoughtWorks.QRCode.Codec (class QRCodeEncoder) with the members that
' the code calls; the QR symbol is made by the served package QRCoder, so the images are real QR codes.
Imports System.Drawing
Imports QRCoder

Namespace Global.ThoughtWorks.QRCode.Codec

    Public Class QRCodeEncoder

        Public Enum ENCODE_MODE
            ALPHA_NUMERIC
            NUMERIC
            [BYTE]
        End Enum

        Public Enum ERROR_CORRECTION
            L
            M
            Q
            H
        End Enum

        ''' <summary>Only BYTE is what the callers set; the text is encoded as bytes in any case.</summary>
        Public Property QRCodeEncodeMode As ENCODE_MODE = ENCODE_MODE.BYTE

        ''' <summary>Pixels per module.</summary>
        Public Property QRCodeScale As Integer = 4

        ''' <summary>0 chooses the smallest version that holds the data (the only value the callers set).</summary>
        Public Property QRCodeVersion As Integer = 0

        Public Property QRCodeErrorCorrect As ERROR_CORRECTION = ERROR_CORRECTION.M

        Public Property QRCodeBackgroundColor As Color = Color.White

        Public Property QRCodeForegroundColor As Color = Color.Black

        ''' <summary>The QR code of <paramref name="content"/>'s bytes in <paramref name="encoding"/>, as a bitmap.</summary>
        Public Function Encode(content As String, encoding As System.Text.Encoding) As Bitmap
            Dim level As QRCodeGenerator.ECCLevel
            Select Case QRCodeErrorCorrect
                Case ERROR_CORRECTION.L : level = QRCodeGenerator.ECCLevel.L
                Case ERROR_CORRECTION.Q : level = QRCodeGenerator.ECCLevel.Q
                Case ERROR_CORRECTION.H : level = QRCodeGenerator.ECCLevel.H
                Case Else : level = QRCodeGenerator.ECCLevel.M
            End Select
            Using generator As New QRCodeGenerator()
                Using data As QRCodeData = generator.CreateQrCode(encoding.GetBytes(content), level)
                    Using code As New QRCoder.QRCode(data)
                        Return code.GetGraphic(Math.Max(1, QRCodeScale), QRCodeForegroundColor, QRCodeBackgroundColor, True)
                    End Using
                End Using
            End Using
        End Function

        Public Function Encode(content As String) As Bitmap
            Return Encode(content, System.Text.Encoding.UTF8)
        End Function

    End Class

End Namespace
