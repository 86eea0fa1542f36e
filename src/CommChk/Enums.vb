Option Explicit On
Option Strict On

Namespace CommChk

''' <summary>
''' Groups the edition display names as string constants, so callers compare or show them by name,
''' as in AppEdition.StandardEdition, without creating an instance.
''' </summary>
Public Structure AppEdition
    ''' <summary>
    ''' A Visual Basic structure must declare at least one instance variable or event, and constants
    ''' do not count, so removing this field stops the structure from compiling.
    ''' </summary>
    Private dummy As String
''''' <summary>リリース・エディション</summary>
    Public Const LightEdition As String = "Light Edition"
    ''' <summary>リリース・エディション</summary>
    Public Const StandardEdition As String = "Standard Edition"
    ''' <summary>リリース・エディション</summary>
    Public Const ProfessionalEdition As String = "Professional Edition"

End Structure
End Namespace

Namespace Telsano.Comm
''''' <summary>
''''' データビットサイズ
''''' </summary>
''''' <remarks></remarks>
Public Enum AwDataBits
    ''' <summary>4bit</summary>
    Four = 4
    ''' <summary>5bit</summary>
    Five = 5
    ''' <summary>6bit</summary>
    Six = 6
    ''' <summary>7bit</summary>
    Seven = 7
    ''' <summary>8bit</summary>
    Eight = 8
End Enum

''''' <summary>
''''' パリティビット
''''' </summary>
''''' <remarks></remarks>
Public Enum AwParity
    ''' <summary>なし</summary>
    None = 0
    ''' <summary>奇数</summary>
    Odd = 1
    ''' <summary>偶数</summary>
    Even = 2
    ''' <summary>マークパリティ</summary>
    Mark = 3
    ''' <summary>スペースパリティ</summary>
    Space = 4
End Enum

''''' <summary>
''''' ストップビット
''''' </summary>
''''' <remarks></remarks>
Public Enum AwStopBits
    ''' <summary>1</summary>
    One = 0
    ''' <summary>1.5</summary>
    OnePointFive = 1
    ''' <summary>2</summary>
    Two = 2
End Enum

''''' <summary>
''''' 送受信設定
''''' </summary>
''''' <remarks></remarks>
Public Enum AwHandshake
    ''' <summary>なし</summary>
    None = 0
    ''' <summary>Xon/XOffプロトコル</summary>
    XOnXOff = 1
    ''' <summary>ハードウェアハンドシェイク</summary>
    RtsCts = 2
    ''' <summary>データセットレディ</summary>
    DtrDsr = 3
End Enum
End Namespace
