Namespace Global
    ''' <summary>Rotation of the MICR line (DDMicr reaches it as Global.RotationAngles).</summary>
    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum
End Namespace
