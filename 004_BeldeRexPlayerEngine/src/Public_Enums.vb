''' <summary>
''' The values 0 to 3 follow the two-bit fields of the MPEG audio frame header, so a decoded
''' field can be cast directly; renumbering breaks that.
''' </summary>
Public Enum ChannelModeEnum As Byte
    Stereo = 0
    JointStereo = 1
    DualChannel = 2
    SingleChannel = 3
End Enum
Public Enum ID3v1TagVersionEnum As Byte
    ''' <summary>
    ''' These numbers name the tag versions 1.0 and 1.1, not header bits.
    ''' </summary>
    Version10 = 10
    Version11 = 11
End Enum
Public Enum EmphasisEnum As Byte
    None = 0
    MS5015 = 1
    Reserved = 2
    CCIT = 3
End Enum
Public Enum EncodingEnum As Byte
    CBR = 0
    VBR = 1
End Enum
Public Enum LayerEnum As Byte
    Reserved = 0
    LayerIII = 1
    LayerII = 2
    LayerI = 3
End Enum
Public Enum MPEGVersionEnum As Byte
    MPEG25 = 0
    Reserved = 1
    MPEG2 = 2
    MPEG1 = 3
End Enum
Public Enum ProtectionEnum As Byte
    CRC = 0
    None = 1
End Enum
''' <summary>De verschillende toestanden waarin MediaPlayer zich kan bevinden</summary>
Public Enum SpeelStatus
    ''' <summary>MediaPlayer is onbekend</summary>
    onbekend = 0
    ''' <summary>MediaPlayer is gestopt</summary>
    gestopt = 1
    ''' <summary>MediaPlayer is gepauzeerd</summary>
    gepauzeerd = 2
    ''' <summary>MediaPlayer speelt af</summary>
    afspelend = 3
    ''' <summary>MediaPlayer speelt vooruit</summary>
    vooruitspoelen = 4
    ''' <summary>MediaPlayer speelt achteruit</summary>
    achteruitspoelen = 5
    ''' <summary>MediaPlayer is aan het bufferen</summary>
    bufferen = 6
    ''' <summary>MediaPlayer wacht</summary>
    wachtend = 7
    ''' <summary>De media in MediaPlayer is afgelopen</summary>
    mediaafgelopen = 8
    ''' <summary>Windows Media Player is bezig een overgang te maken</summary>
    transitioneren = 9
    ''' <summary>Windows Media Player is gereed voor gebruik</summary>
    gereed = 10
    ''' <summary>Windows Media Player is bezig met verbindingen te maken</summary>
    verbinden = 11
    ''' <summary>
    ''' The values up to 12 match the play states of the Windows Media Player control, so its
    ''' state number can be cast directly; laatste marks the end of the range.
    ''' </summary>
    laatste = 12
End Enum
