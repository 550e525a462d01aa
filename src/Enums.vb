''' <summary>
''' Declares plain value lists for units, rotation angles, rendering modes, canvas actions, shapes,
''' justification, linked values, printing and orientation, with no behaviour.
''' </summary>
Public Enum supportedUnits
    inch = 0
    cm = 1
    display = 2
End Enum

''' <summary>Each angle equals its value in degrees; angle_Other is any other angle.</summary>
Public Enum RotationAngles
    angle_0 = 0
    angle_90 = 90
    angle_180 = 180
    angle_270 = 270
    angle_Other = -1
End Enum

Public Enum RenderingTypes
    GDI = 0
    GDIPlusDirectX = 1
    GDIPlusDirectX_Vista = 2
End Enum

''' <summary>
''' These members have no explicit values, so they number 0 to 6 in declaration order. Inserting or
''' reordering one shifts the values of the rest.
''' </summary>
Public Enum actionTypes
    canvasAddDDComponent
    canvasRemoveDDComponent
    canvasChangeDDComponentState
    canvasChangeDDComponentsState
    canvasOrderChanged
    canvasAddExternalData
    canvasRemoveExternalData
End Enum

Public Enum DDShapes
    Rectangle = 0
    Ellipse = 1
End Enum

Public Enum TextJustificationTypes
    Left = 0
    Center = 1
    Right = 2
End Enum

Public Enum linkedValueTypes
    standard = 0
    incremented = 1
    formula = 2
    linked = 3
End Enum

Public Enum printRangeTypes
    all = 0
    current = 1
    range = 2
End Enum

Public Enum printOrderingTypes
    horizontal = 0
    vertical = 1
End Enum

Public Enum asrOrientationConstants
    asrHorizontal = 0
    asrVertical = 1
End Enum

Public Enum DDComponentType
    ''' <summary>
    ''' No member is 0, so an unset variable of this type holds a value with no name.
    ''' </summary>
    shape = 3
End Enum
