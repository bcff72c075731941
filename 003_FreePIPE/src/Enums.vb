''' <summary>
''' Defines the numeric codes the program shares for shape kinds, joint sides, penetration modes,
''' G-code formats, opening outlines, nine-point alignment, cutting processes, bevel modes,
''' direction and language-file groups.
''' </summary>
Public Enum ShapeType
    Shape = 0
    EndCut = 1
    Sit = 2
    Open = 3
    Penetration = 4
    Notch = 5
    Threeply = 6
    'type join
    Trevet = 7
    FLower = 8
End Enum

''' <summary>
''' Female is 0, so an unset SexType variable reads as Female.
''' </summary>
Public Enum SexType
    Male = 1
    Female = 0
End Enum
Public Enum PenetrationType
    ''' <summary>
    ''' Вырезка
    ''' </summary>
    Cutin = 1
    ''' <summary>
    ''' Посадка
    ''' </summary>
    Sit = 2
    ''' <summary>
    ''' Проникновение
    ''' </summary>
    Penetration = 3
End Enum
Public Enum GcodeType
    EIA = 1
    ESSI = 2
End Enum
Public Enum OpenType
    Circle = 1
    Rectangle = 2
    RectangleWithArc = 3
End Enum
''' <summary>
''' Rows run top, middle, bottom, and value = row × 3 + column + 1 counting from 0, e.g.
''' MIDDLE_RIGHT = 1 × 3 + 2 + 1 = 6.
''' </summary>
Public Enum Alignment
    TOP_LEFT = 1
    TOP_CENTER = 2
    TOP_RIGHT = 3
    MIDDLE_LEFT = 4
    MIDDLE_CENTER = 5
    MIDDLE_RIGHT = 6
    BOTTOM_LEFT = 7
    BOTTOM_CENTER = 8
    BOTTOM_RIGHT = 9
End Enum
''' <summary>
''' Values act as bits (Oxygen 1, Plasma 2, Laser 4, Waterpower 8), and each combined member is
''' their sum, e.g. PlasmaOrLaser 6 = 2 + 4 and All 15 = 1 + 2 + 4 + 8, so a process can be tested
''' with And.
''' </summary>
Public Enum CutStyle
    Oxygen = 1
    Plasma = 2
    OxygenOrPlasma = 3
    Laser = 4
    OxygenOrLaser = 5
    PlasmaOrLaser = 6
    OxygenOrPlasmaOrLaser = 7
    Waterpower = 8
    OxygenOrWaterpower = 9
    PlasmaOrWaterpower = 10
    OxygenOrPlasmaOrWaterpower = 11
    LaserOrWaterpower = 12
    OxygenOrLaserOrWaterpower = 13
    PlasmaOrLaserOrWaterpower = 14
    All = 15
End Enum
Public Enum BevelType
    DynamicBevel = 1
    DynamicBevel_8Point = 2
    FixationBevel = 3
End Enum
Public Enum DirectorType
    ToStart = 1
    ToEnd = 2
End Enum
''' <summary>
''' Language-file group numbers (the first number of a "group.dialog.control" key).
''' </summary>
Public Enum GCLanguage
    Window = 2
End Enum
Public Enum Language
    Dialogs = 7
End Enum
