''' <summary>
''' The controller's register map. Configuration blocks are read into InData back to back (see the
''' offset table in Common.ReadWriteData); the enums below give offsets inside those blocks.
''' </summary>
Module Mod_ComProtocol
    ''' <summary>241 real-time registers; RealTimeData(170) is the model, (171) the version.</summary>
    Public Const JianKongAddr As UShort = 100
    ''' <summary>57 calibration registers; the first is Type10or20.</summary>
    Public Const CompanyJZAddr As UShort = 600
    ''' <summary>25 registers that land at InData 876.</summary>
    Public Const OtherConfig_Addr As UShort = 4300
    ''' <summary>
    ''' The character code table: four counts, then the codes, one register each. As a flash byte
    ''' address (functions 9 and 10) it is the same table, two bytes per register, high byte first.
    ''' </summary>
    Public Const ChineseUcode_Addr As UShort = 8000
    ''' <summary>Flash byte addresses of the glyphs, the other characters and the language strings.</summary>
    Public Const Chinese_Addr As UInteger = &H20000
    Public Const Other_Addr As UInteger = &H30000
    Public Const MainOtherString_Addr As UInteger = &H40000
    ''' <summary>A string chunk is StringNum * &amp;H800 hex characters: one &amp;H800-byte flash block.</summary>
    Public Const StringNum As Integer = 2

    ''' <summary>Indexes into InitValue.</summary>
    Enum enum_initvalue
        RealTimeControlType = 0
        MenuLanguage = 1
    End Enum

    ''' <summary>Label texts of the sensors, as InData offsets.</summary>
    Enum HGM7200_Config_Sensor
        传感器1字符串 = 386
        传感器2字符串 = 437
        传感器3字符串 = 480
        传感器4字符串 = 527
        传感器5字符串 = 570
    End Enum

    ''' <summary>GSM phone numbers, as InData offsets in the 1700 block.</summary>
    Enum HGM7200_Config_GSM
        电话号码1 = 230
        电话号码2 = 238
    End Enum

    ''' <summary>Offsets in the 25-register block at InData 876: eight X, then eight Y points.</summary>
    Enum OtherConfig
        曲线X1 = 0
        曲线Y1 = 8
    End Enum

    ''' <summary>The combined outputs 1-6, as offsets in the 86-register block at InData 760.</summary>
    Enum HGM7200_Config_Output
        自定义组合输出配置内容1或输出1有效类型 = 50
        自定义组合输出配置内容1或输出1内容 = 51
        自定义组合输出配置内容1或输出2有效类型 = 52
        自定义组合输出配置内容1或输出2内容 = 53
        自定义组合输出配置内容1与输出有效类型 = 54
        自定义组合输出配置内容1与输出内容 = 55
        自定义组合输出配置内容2或输出1有效类型 = 56
        自定义组合输出配置内容2或输出1内容 = 57
        自定义组合输出配置内容2或输出2有效类型 = 58
        自定义组合输出配置内容2或输出2内容 = 59
        自定义组合输出配置内容2与输出有效类型 = 60
        自定义组合输出配置内容2与输出内容 = 61
        自定义组合输出配置内容3或输出1有效类型 = 62
        自定义组合输出配置内容3或输出1内容 = 63
        自定义组合输出配置内容3或输出2有效类型 = 64
        自定义组合输出配置内容3或输出2内容 = 65
        自定义组合输出配置内容3与输出有效类型 = 66
        自定义组合输出配置内容3与输出内容 = 67
        自定义组合输出配置内容4或输出1有效类型 = 68
        自定义组合输出配置内容4或输出1内容 = 69
        自定义组合输出配置内容4或输出2有效类型 = 70
        自定义组合输出配置内容4或输出2内容 = 71
        自定义组合输出配置内容4与输出有效类型 = 72
        自定义组合输出配置内容4与输出内容 = 73
        自定义组合输出配置内容5或输出1有效类型 = 74
        自定义组合输出配置内容5或输出1内容 = 75
        自定义组合输出配置内容5或输出2有效类型 = 76
        自定义组合输出配置内容5或输出2内容 = 77
        自定义组合输出配置内容5与输出有效类型 = 78
        自定义组合输出配置内容5与输出内容 = 79
        自定义组合输出配置内容6或输出1有效类型 = 80
        自定义组合输出配置内容6或输出1内容 = 81
        自定义组合输出配置内容6或输出2有效类型 = 82
        自定义组合输出配置内容6或输出2内容 = 83
        自定义组合输出配置内容6与输出有效类型 = 84
        自定义组合输出配置内容6与输出内容 = 85
    End Enum
End Module
