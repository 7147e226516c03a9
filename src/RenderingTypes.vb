''' <summary>
''' Drawing backend choice: plain GDI, or one of two GDI+/DirectX variants.
''' </summary>
Public Enum RenderingTypes
    GDI = 0
    GDIPlusDirectX = 1
    GDIPlusDirectX_Vista = 2
End Enum
