Option Strict On

' STAND-IN for the composite component of GS1 DataBar (CC-A and CC-B on MicroPDF417, CC-C on
' PDF417). Encoding it would outgrow all its callers, so it is not encoded: the Databar control
' draws only the linear symbol (without the linkage flag) and writes CompositeNotice above it,
' where the 2-D component would stand, so that the user sees the composite data is missing. The
' composite settings (PDFMode, PDFErrorCorrectionLevel, PDFColumns, PDFRows, TruncatePDF417,
' XtoYRatio) are kept and saved only.

Namespace Windows.Forms.Databar_Barcode

    ''' <summary>Holds the error correction levels of a CC-C (PDF417) composite component.</summary>
    Public NotInheritable Class PDF417
        Private Sub New()
        End Sub

        Public Enum ErrorCorrectionLevels
            Zero = 0
            One = 1
            Two = 2
            Three = 3
            Four = 4
            Five = 5
            Six = 6
            Seven = 7
            Eight = 8
        End Enum
    End Class

    ''' <summary>Holds the compaction modes of a CC-A/CC-B (MicroPDF417) composite component.</summary>
    Public NotInheritable Class MicroPDF417
        Private Sub New()
        End Sub

        Public Enum MicroPDF417_CompactionModes
            Text = 0
            Numeric = 1
            Binary = 2
        End Enum
    End Class

    Friend Module DatabarComposite
        ''' <summary>The line drawn where the composite component would be.</summary>
        Friend Function CompositeNotice(ByVal compositeData As String) As String
            Return "Composite data not encoded: " & compositeData
        End Function
    End Module

End Namespace
