Imports System.Drawing.Imaging

Module taoColor

    ''' <summary>
    ''' Numbering starts at 1, so an unassigned TaoColorMode1 variable holds 0, which matches no
    ''' member.
    ''' </summary>
    Public Enum TaoColorMode1 As Integer
        'This enumerated values are used for color transformation
        ColorInvert = 1         '1 => 255 - C(P)
        ColorComplement = 2     '2 => C'(P)=255 - C(255 - c1(P), 255 - c2(P), 255 - c3(P))
        ColorGrayScale = 3      '3 => C(P)= (c1(P) + c2(P) + c3(P)) / 3
        ColorSepia = 4          '4 => C(P)= MtxEffect(255 - C(P))
    End Enum


    ''' <summary>
    ''' Numbering starts at 1, so the default value 0 matches no member. Values are set explicitly,
    ''' so reordering members leaves their numbers unchanged.
    ''' </summary>
    Public Enum TaoColorMode2 As Integer
        'The C2 table is a primary color table
        'The C1 table is a secondary color table a color computed with C1 and C2
        ColorOr = 1             '+ =>      C3(P) = C1(P) or C2(P)
        ColorXor = 2            '- =>      C3(P) = C1(P) xor C2(P)
        ColorAnd = 3            ' * =>      C3(P) = C1(P) and C2(P)
        ColorInvertOr = 4       '+- =>     C3(P) = C1(P) or 255 - C2(P)
        ColorInvertXor = 5      '-- =>     C3(P) = C1(P) xor 255 - C2(P)
        ColorInvertAnd = 6      '*- =>     C3(P) = C1(P) and 255 - C2(P)
        ColorOrInvert = 7       '-+ =>     C3(P) = 255 - C1(P) or C2(P)
        ColorXorInvert = 8      '-- =>     C3(P) = 255 - C1(P) xor C2(P)
        ColorAndInvert = 9      ' -* =>    C3(P) = 255 - C1(P) and C2(P)
        ColorComplementOr = 10  '+/ =>     C3(P) = 255 - C1(P) or 255 - C2(P)
        ColorComplementXor = 11 '-/ =>     C3(P) = 255 - C1(P) xor 255 - C2(P)
        ColorComplementAnd = 12 '*/ =>     C3(P) = 255 - C1(P) and 255 - C2(P)
        ColorOrComplement = 13  '/+ =>     C3(P) = C1(P) or 255 - C2(P)
        ColorXorComplement = 14 '-/ =>     C3(P) = C1(P) xor 255 - C2(P)
        ColorAndComplement = 15 '/* =>      C3(P) = C1(P) and 255 - C2(P)
        ''' <summary>
        ''' By this formula C1 = 200 and C2 = 100 give 150, but the sum 300 exceeds 255 before
        ''' halving.
        ''' </summary>
        ColorMid = 16           ' */ =>     C3(P) = (C1(P) + C2(P)) / 2
    End Enum
End Module
