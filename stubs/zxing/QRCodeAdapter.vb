' Stands in for the com.google.zxing library (Java port) whose names QRCode.vb and DataBridge1.3.vb
' call: MultiFormatWriter.encode/toBitmap, BarcodeFormat.QR_CODE and common.ByteMatrix. The work
' is handed on to ZXing.Net.
Imports System.Drawing

Namespace com.google.zxing

    Public Enum BarcodeFormat
        QR_CODE
    End Enum

    Public Class MultiFormatWriter
        Private ReadOnly _writer As New Global.ZXing.MultiFormatWriter()

        ''' <summary>Encodes contents as a barcode matrix of about width x height modules.</summary>
        Public Function encode(ByVal contents As String, ByVal format As BarcodeFormat, ByVal width As Integer, ByVal height As Integer) As common.ByteMatrix
            Dim hints As New Collections.Generic.Dictionary(Of Global.ZXing.EncodeHintType, Object)
            hints(Global.ZXing.EncodeHintType.CHARACTER_SET) = "UTF-8"
            Return New common.ByteMatrix(_writer.encode(contents, ToZXing(format), width, height, hints))
        End Function

        ''' <summary>Draws the matrix black on white, one pixel a module.</summary>
        Public Function toBitmap(ByVal matrix As common.ByteMatrix) As Bitmap
            Return New Global.ZXing.BarcodeWriter().Write(matrix.Matrix)
        End Function

        Private Shared Function ToZXing(ByVal format As BarcodeFormat) As Global.ZXing.BarcodeFormat
            Select Case format
                Case BarcodeFormat.QR_CODE
                    Return Global.ZXing.BarcodeFormat.QR_CODE
            End Select
            Throw New ArgumentException("Unsupported barcode format: " & format.ToString())
        End Function
    End Class

End Namespace

Namespace com.google.zxing.common

    ''' <summary>The encoded modules (ZXing.Net's BitMatrix).</summary>
    Public Class ByteMatrix
        Friend ReadOnly Matrix As Global.ZXing.Common.BitMatrix

        Friend Sub New(ByVal m As Global.ZXing.Common.BitMatrix)
            Matrix = m
        End Sub
    End Class

End Namespace
