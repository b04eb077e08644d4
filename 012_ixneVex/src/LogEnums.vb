' The first two arguments of Log (modUtil): the highest level logged and the level of the line.
' The plain calls pass 5 and 1.

Public Enum LogLevel
    Log = 5
End Enum

Public Enum eLogType
    ERR = 5
End Enum

Public Enum eLogTab
    ERR = 1
End Enum

Public Enum LogType
    SettingsRelated = 5
End Enum

Public Enum LogLvl
    Level1 = 1
End Enum
