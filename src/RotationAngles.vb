' Quarter-turn rotations in the global namespace, as ordinals 0 to 3, not degrees.
Namespace Global
Public Enum RotationAngles
    Zero_Degrees
    Ninety_Degrees
    One_Hundred_Eighty_Degrees
    Two_Hundred_Seventy_Degrees
End Enum
End Namespace
