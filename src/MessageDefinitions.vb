''' <summary>
''' Byte codes for messages exchanged between the CPU and AVR sides, grouped by the section
''' comments. The groups are framing bytes, requests with their replies, legend codes, and small
''' codes for echo and microphone settings.
''' </summary>
Module MessageDefinitions
    'PROTOCOLOS GENERALES (con ACK)

    Public Const P_MAS As Byte = &H90
    Public Const P_ESC As Byte = &H91

    'Mensajes CPU-AVR

    Public Const DEM_USE As Byte = &H21
    Public Const DEM_SER As Byte = &H22
    Public Const ENV_ALA As Byte = &H23

    ''' <summary>
    ''' Most replies here are the matching ORD_ code plus &amp;H43; for example, ORD_FON_ON &amp;H41
    ''' + &amp;H43 gives &amp;H84, and RES_TST_FON is ORD_TST_FON &amp;H45 + &amp;H43.
    ''' </summary>
    Public Const ACK_FON_ON As Byte = &H84
    Public Const ACK_FON_OFF As Byte = &H85
    Public Const ACK_TON_ON As Byte = &H86
    Public Const ACK_TON_OFF As Byte = &H87
    Public Const ACK_ESC_IO As Byte = &H8B
    Public Const ACK_LEC_IO As Byte = &H8C
    Public Const ACK_VOZ_ON As Byte = &H8D
    ''' <summary>
    ''' This breaks the &amp;H43 offset because &amp;H4B + &amp;H43 would be &amp;H8E, which
    ''' ACK_ADJ_VOL already holds.
    ''' </summary>
    Public Const ACK_VOZ_OFF As Byte = &H92
    Public Const ACK_ADJ_VOL As Byte = &H8E
    Public Const RES_TST_FON As Byte = &H88
    Public Const RES_TST_MAN As Byte = &H89
    Public Const TST_OK As Byte = &H57 '"W"
    Public Const TST_FAIL As Byte = &H58 '"X"


    'PROTOCOLOS GENERALES (sin ACK)
    Public Const ACK_DEM_USE As Byte = &H81
    Public Const ACK_DEM_SER As Byte = &H82
    Public Const ACK_ENV_ALA As Byte = &H83

    'Mensajes AVR-CPU
    Public Const ORD_FON_ON As Byte = &H41
    Public Const ORD_FON_OFF As Byte = &H42
    Public Const ORD_TON_ON As Byte = &H43
    Public Const ORD_TON_OFF As Byte = &H44
    Public Const ORD_TST_FON As Byte = &H45
    Public Const ORD_TST_MAN As Byte = &H46
    Public Const ORD_ESC_IO As Byte = &H48
    Public Const ORD_LEC_IO As Byte = &H49
    Public Const ORD_VOZ_ON As Byte = &H4A
    Public Const ORD_VOZ_OFF As Byte = &H4B
    Public Const ORD_ADJ_VOL As Byte = &H4C

    'LEYENDAS PROTOCOLO ACK
    Public Const L_ESP As Byte = &H51
    Public Const L_FON As Byte = &H52
    Public Const T_LLA As Byte = &H53
    Public Const T_COM As Byte = &H54


    'LEYENDAS PROTOCOLO NO ACK
    Public Const MEN_FUE_SER As Byte = &H55
    Public Const MEN_LLA_ESP As Byte = &H56

    'LEYENDAS PROTOCOLO FTP
    Public Const FON_OFF_OK As Byte = 1
    Public Const FON_OFF_FAIL As Byte = 0
    Public Const ORD_ECO_ON As Byte = 1
    Public Const ACK_ECO_ON As Byte = 2
    Public Const ORD_ECO_OFF As Byte = 3
    Public Const ACK_ECO_OFF As Byte = 4

    'AJUSTE DE MICROFONO
    Public Const ORD_ADJ_MIC As Byte = 7
    Public Const ACK_ADJ_MIC As Byte = 8


End Module
