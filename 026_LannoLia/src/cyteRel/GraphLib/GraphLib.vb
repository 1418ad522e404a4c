Namespace cyteRel.GraphLib
        Friend Enum PrintStyleConstants
                ''' <summary>
                ''' Values are explicit, so reordering members keeps their numbers. 1 marks color
                ''' and 2 adds a border, so gphColorWithBorder is 1 + 2 = 3.
                ''' </summary>
                gphMonochrome = 0
                gphColor = 1
                gphMonochromeWithBorder = 2
                gphColorWithBorder = 3
        End Enum


        ' DrawMode Settings
        Friend Enum DrawModeConstants
                gphNoAction = 0
                gphClear = 1
                gphDraw = 2
                gphBlit = 3
                gphCopy = 4
                gphPrint = 5
                gphWrite = 6
        End Enum

        ' GraphType Settings
        Friend Enum GraphTypeConstants
                ''' <summary>
                ''' Friend limits these enums to this assembly. gphNone is declared separately in
                ''' several enums, always as 0.
                ''' </summary>
                gphNone = 0
                gphPie2D = 1
                gphPie3D = 2
                gphBar2D = 3
                gphBar3D = 4
                gphGantt = 5
                gphLine = 6
                gphLogLin = 7
                gphArea = 8
                gphScatter = 9
                gphPolar = 10
                gphHLC = 11
        End Enum

        ' Labels Settings
        Friend Enum LabelsConstants
                gphOff = 0      ' no labels appear
                gphOn = 1       ' draw labels
                gphXAxisLabelsOnly = 2          ' draw only X labels
                gphYAxisLabelsOnly = 3          ' draw only Y labels
        End Enum

        ' GridStyle Settings
        Friend Enum GridStyleConstants
                ''' <summary>
                ''' gphBoth is 3, the sum of gphHorizontal 1 and gphVertical 2.
                ''' </summary>
                gphNone = 0  ' no gridding lines
                gphHorizontal = 1          ' draw horizontal gridding lines
                gphVertical = 2            ' draw vertical gridding lines
                gphBoth = 3        ' draw both vertical and horizontal lines
        End Enum

        ' IndexStyle settings
        Friend Enum IndexStyleConstants
                gphStandard = 0         ' Each major division lists value
                gphEnhanced = 1         ' label for every index into data array appearing on the axis 
        End Enum


        ' DataReset settings
        Friend Enum DataResetConstants
                ''' <summary>
                ''' Values run in sequence and are not bit flags, so gphAllData 9 is its own setting
                ''' rather than a sum of the others.
                ''' </summary>
                gphNone = 0        ' perform no reset
                gphGraphData = 1        ' perform data reset
                gphColorData = 2        ' reset color information
                gphExtraData = 3        ' reset extra data
                gphLabelText = 4        ' reset LabelText array
                gphLegendText = 5       ' reset Legend text
                gphPatternData = 6      ' reset Pattern data
                gphSymbolData = 7       ' reset Symbol data
                gphXPosData = 8         ' reset XPos array
                gphAllData = 9     ' reset all data
                gphFontInfo = 10   ' reset all font information
        End Enum

End Namespace
