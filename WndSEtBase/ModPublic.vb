Imports SystemDef.SystemDefWrap

''' <summary>
''' WndSEtBase 共通の定義
''' </summary>
Public Module ModPublic

    ''' <summary>項目のブラインド状態(BlindState)。チェック有り(BLND_ON)は表示不可</summary>
    Public Enum BLIND_BACKUP_LEVEL
        ''' <summary>
        ''' The values mirror BLND_OFF and BLND_ON, so a stored blind state compares directly with
        ''' these members.
        ''' </summary>
        LEVEL_ENABLE = cSystemDef.BLND_OFF
        LEVEL_DISABLE = cSystemDef.BLND_ON
    End Enum

End Module
