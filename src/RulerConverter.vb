Option Explicit On
Option Strict On

''' <summary>
''' Converts lengths between points and inches, centimetres or display units, in both directions,
''' with Single and Double versions of each conversion. Points are the common unit: every conversion
''' goes to or from points, so moving between two other units takes two calls, as
''' frmDDBarcodeControlBase does between centimetres and the document's units. An unsupported unit
''' shows a message box, and the function returns 0. The Single versions also send runtime errors to
''' errorOut and return 0, while the Double versions have no handler.
''' </summary>
Public Module RulerConverter
    ''' <summary>
    ''' 72 points per inch divided by 2.54 cm per inch.
    ''' </summary>
    Public Const CMtoPoints_ConversionFactor As Single = 28.346457

    ''' <summary>
    ''' Gives the short label that the property dialogs show beside their length boxes.
    ''' </summary>
    Public ReadOnly Property UnitsName(ByVal units As supportedUnits) As String
        Get
            Select Case units
                Case supportedUnits.inch
                    Return "inch"
                Case supportedUnits.cm
                    Return "cm"
                Case supportedUnits.display
                    Return "disp"
                Case Else
                    ' Any other unit has no name and yields an empty string.
                    Return ""
            End Select
        End Get
    End Property

    Public Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        On Error GoTo ErrorHandler
        Select Case units
            Case supportedUnits.inch
                Return value / 72
            Case supportedUnits.cm
                Return value / CMtoPoints_ConversionFactor
            Case supportedUnits.display
                ' Display units run at 75 per inch against 72 points, e.g. 144 pt gives 2 inch,
                ' about 5.08 cm or 150 display units.
                Return value * 75 / 72
            Case Else
                ' An unsupported unit shows a message and falls through, so the function returns
                ' 0.
                MsgBox("Units Error - unsupported units type")
        End Select
        Exit Function
ErrorHandler:
        ' Errors are reported through errorOut, and the function returns 0.
        errorOut("RulerConverter:PointsToUnits", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Inverse of PointsToUnits, e.g. 2 inch gives 144 pt and 2 cm gives about 56.69 pt.
    ''' </summary>
    Public Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        On Error GoTo ErrorHandler
        Select Case units
            Case supportedUnits.inch
                Return value * 72
            Case supportedUnits.cm
                Return value * CMtoPoints_ConversionFactor
            ' 150 display units give 150 * 72 / 75 = 144 pt, the same length as 2 inch.
            Case supportedUnits.display
                Return value * 72 / 75
            Case Else
                MsgBox("Units Error - unsupported units type")
        End Select
        Exit Function
ErrorHandler:
        errorOut("RulerConverter:UnitsToPoints", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Same arithmetic as PointsToUnits, but without an error handler, so exceptions reach the
    ''' caller; the Single cm factor is widened to Double.
    ''' </summary>
    Public Function PointsToUnitsDbl(ByVal value As Double, ByVal units As supportedUnits) As Double
        Select Case units
            Case supportedUnits.inch
                Return value / 72
            Case supportedUnits.cm
                Return value / CMtoPoints_ConversionFactor
            Case supportedUnits.display
                Return value * 75 / 72
            Case Else
                MsgBox("Units Error - unsupported units type")
        End Select
    End Function
    ''' <summary>
    ''' Double form of UnitsToPoints, with the same cases and no error handler.
    ''' </summary>
    Public Function UnitsToPointsDbl(ByVal value As Double, ByVal units As supportedUnits) As Double
        Select Case units
            Case supportedUnits.inch
                Return value * 72
            Case supportedUnits.cm
                Return value * CMtoPoints_ConversionFactor
            Case supportedUnits.display
                Return value * 72 / 75
            Case Else
                MsgBox("Units Error - unsupported units type")
        End Select
    End Function
End Module
